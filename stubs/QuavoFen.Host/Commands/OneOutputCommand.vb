' Stand-in for the host's QuavoFen.Commands.OneOutputCommand(Of T): a command with one output.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneOutputCommand(Of T)
        Inherits McCommandExtended

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent, "")
            Output = New McCommandOutputArgument(Of T)(Me)
        End Sub

        Public Property Output As McCommandOutputArgument(Of T)
    End Class
End Namespace
