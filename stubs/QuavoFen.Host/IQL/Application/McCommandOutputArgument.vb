' Stand-in for the host's command output argument: the value a command gives back.
Namespace QuavoFen.IQL.Application
    Public Class McCommandOutputArgument(Of T)
        Public Sub New(ByVal owner As McCommand)
            Me.Owner = owner
        End Sub

        Public ReadOnly Property Owner As McCommand
        Public Property Value As T
    End Class
End Namespace
