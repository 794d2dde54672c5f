' Stand-in for the host's ThreadingBehavior attribute: which thread a command class runs on (the stand-in runs all on the caller's).
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)>
    Public Class ThreadingBehaviorAttribute
        Inherits Attribute
        Public Property Behavior As ThreadAffinity
    End Class
End Namespace
