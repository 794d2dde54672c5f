' Stand-in for the host's QuavoFen.Commands.OneInputOneOutputCommand(Of T, U): one input, one output.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneInputOneOutputCommand(Of T, U)
        Inherits OneInputCommand(Of T)

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
            Output = New McCommandOutputArgument(Of U)(Me)
        End Sub

        Public Property Output As McCommandOutputArgument(Of U)
    End Class
End Namespace
