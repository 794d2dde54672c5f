' Stand-in for the host's marker of a command that completes later (it sets its Status to Completed itself).
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class)>
    Public Class AsynchronousAttribute
        Inherits Attribute
    End Class
End Namespace
