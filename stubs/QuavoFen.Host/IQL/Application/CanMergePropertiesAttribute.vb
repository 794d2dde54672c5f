' Stand-in for the host's CanMergeProperties attribute: a command class flag read by the script recorder.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class)>
    Public Class CanMergePropertiesAttribute
        Inherits Attribute
    End Class
End Namespace
