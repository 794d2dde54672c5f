' Stand-in for the host's base command with one input.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneInputCommand(Of T)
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
            Input = New McCommandInputArgument(Of T)(Me)
        End Sub

        Public Property Input As McCommandInputArgument(Of T)

        ''' <summary>Sets the input and runs the command.</summary>
        Public Overloads Sub Run(ByVal input As T)
            Me.Input.Value = input
            Run()
        End Sub
    End Class
End Namespace
