' Stand-in for the host's CanDisplaySelection attribute: a command class flag read by the host's UI.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class)>
    Public Class CanDisplaySelectionAttribute
        Inherits Attribute
    End Class
End Namespace
