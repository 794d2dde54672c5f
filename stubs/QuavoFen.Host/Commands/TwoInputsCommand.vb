' Stand-in for the host's base command with two inputs.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class TwoInputsCommand(Of TInput, TInput2)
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
            Input2 = New McCommandInputArgument(Of TInput2)(Me)
        End Sub

        Public Property Input As McCommandInputArgument(Of TInput)
        Public Property Input2 As McCommandInputArgument(Of TInput2)

        ''' <summary>Sets both inputs and runs the command.</summary>
        Public Overloads Sub Run(ByVal input As TInput, ByVal input2 As TInput2)
            Me.Input.Value = input
            Me.Input2.Value = input2
            Run()
        End Sub
    End Class
End Namespace
