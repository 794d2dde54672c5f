' Stand-in for the host's attribute that says on which thread a command runs.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class)>
    Public Class ThreadingBehaviorAttribute
        Inherits Attribute

        Public Property Behavior As ThreadAffinity
    End Class
End Namespace
