' Hands the command's measurement data object m_md to a caller. Run stores the input, executes the
' command, and copies back the Output value that OnExecuted set to m_md.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application

Public Class GetMeasurementsDataCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Property Output As New McCommandOutputArgument(Of McMMData)(Me)

    Public Overloads Sub Run(input As Object, ByRef output As Object)
        OnRunning()
        Me.Input.Value = input
        MyBase.Run() 'execute here because we want to set the output before executing sub-commands
        output = Me.Output.Value
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        ' Output is set before the base OnExecuted runs, so the value is already in place when
        ' that runs.
        Output.Value = m_md
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
