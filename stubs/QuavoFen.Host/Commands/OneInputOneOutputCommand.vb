' Stand-in for the host's base command with one input and one output.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class OneInputOneOutputCommand(Of TInput, TOutput)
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
            Input = New McCommandInputArgument(Of TInput)(Me)
            Output = New McCommandOutputArgument(Of TOutput)(Me)
        End Sub

        Public Property Input As McCommandInputArgument(Of TInput)
        Public Property Output As McCommandOutputArgument(Of TOutput)

        ''' <summary>Sets the input and runs the command.</summary>
        Public Overloads Sub Run(ByVal input As TInput)
            Me.Input.Value = input
            Run()
        End Sub
    End Class
End Namespace
