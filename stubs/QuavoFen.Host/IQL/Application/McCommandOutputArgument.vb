' Stand-in for the host's command output argument: the value a command produces.
Namespace QuavoFen.IQL.Application
    Public Class McCommandOutputArgument(Of T)
        Public ReadOnly Property Command As McCommand

        Public Sub New(ByVal command As McCommand)
            Me.Command = command
        End Sub

        Public Property Value As T
    End Class
End Namespace
