' Stand-in for the host's CommandParameter attribute: marks a command property that scripts set and recording writes.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
    Public Class CommandParameterAttribute
        Inherits Attribute
    End Class
End Namespace
