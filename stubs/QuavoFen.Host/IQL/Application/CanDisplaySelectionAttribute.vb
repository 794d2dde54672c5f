' Stand-in for the host's CanDisplaySelection attribute of a command class (what the recorder and the selection display may do with it).
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)>
    Public Class CanDisplaySelectionAttribute
        Inherits Attribute
    End Class
End Namespace
