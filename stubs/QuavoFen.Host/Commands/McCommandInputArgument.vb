' Stand-in for the host's command input argument: the value a command works on.
Namespace QuavoFen.Commands
    Public Class McCommandInputArgument(Of T)
        Public Sub New()
        End Sub

        Public Sub New(ByVal command As QuavoFen.IQL.Application.McCommand, ByVal optionalInput As Boolean)
        End Sub

        Public Property Value As T
    End Class
End Namespace
