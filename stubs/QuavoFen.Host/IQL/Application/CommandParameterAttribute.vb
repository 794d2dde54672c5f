' Stand-in for the host's CommandParameter attribute: marks a command property as a recorded parameter.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Property)>
    Public Class CommandParameterAttribute
        Inherits Attribute
    End Class
End Namespace
