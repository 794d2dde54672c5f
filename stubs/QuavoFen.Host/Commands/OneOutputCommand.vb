' Stand-in for the host's base command with one output.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneOutputCommand(Of T)
        Inherits McCommand

        Public Sub New()
            Init()
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
            Me.Parent = parent
            Init()
        End Sub

        Private Sub Init()
            Output = New McCommandOutputArgument(Of T)(Me)
        End Sub

        Public Property Output As McCommandOutputArgument(Of T)
    End Class
End Namespace
