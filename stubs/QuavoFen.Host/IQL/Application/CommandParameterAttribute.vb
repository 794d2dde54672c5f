' Stand-in for the host's marker of a command's script parameters.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Property)>
    Public Class CommandParameterAttribute
        Inherits Attribute
    End Class
End Namespace
