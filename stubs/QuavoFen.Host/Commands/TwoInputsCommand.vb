' Stand-in for the host's QuavoFen.Commands.TwoInputsCommand(Of T, U): a command with two required inputs.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class TwoInputsCommand(Of T, U)
        Inherits OneInputCommand(Of T)

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
            Input2 = New McCommandInputArgument(Of U)(Me, True)
        End Sub

        Public Property Input2 As McCommandInputArgument(Of U)

        ''' <summary>Sets both inputs and runs the command.</summary>
        Public Overloads Sub Run(ByVal input As T, ByVal input2 As U)
            OnRunning()
            Me.Input.Value = input
            Me.Input2.Value = input2
            Run()
        End Sub
    End Class
End Namespace
