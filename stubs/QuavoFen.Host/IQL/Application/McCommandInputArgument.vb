' Stand-in for the host's command input argument: the value a command takes in.
Namespace QuavoFen.IQL.Application
    Public Class McCommandInputArgument(Of T)
        Public Sub New(ByVal owner As McCommand, Optional ByVal isOptional As Boolean = False)
            Me.Owner = owner
            Me.IsOptional = isOptional
        End Sub

        Public ReadOnly Property Owner As McCommand
        Public ReadOnly Property IsOptional As Boolean
        Public Property Value As T
    End Class
End Namespace
