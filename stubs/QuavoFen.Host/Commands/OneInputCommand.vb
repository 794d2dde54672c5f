' Stand-in for the host's QuavoFen.Commands.OneInputCommand(Of T): a command with one required input.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneInputCommand(Of T)
        Inherits McCommandExtended

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent, "")
            Input = New McCommandInputArgument(Of T)(Me, True)
        End Sub

        Public Property Input As McCommandInputArgument(Of T)
    End Class
End Namespace
