' Stand-in for the host's attribute that says how a command interacts with the user.
Namespace QuavoFen.IQL.Application
    <AttributeUsage(AttributeTargets.Class)>
    Public Class InteractionTypeAttribute
        Inherits Attribute

        Public Sub New(ByVal flags As InteractionFlags)
            Me.Flags = flags
        End Sub

        Public ReadOnly Property Flags As InteractionFlags
    End Class
End Namespace
