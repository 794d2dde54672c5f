Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports QuavoFen.IQL.Application

''' <summary>
''' Produces a new empty tiling document. The window is opened when the command reaches
''' Completed, not in Executed.
''' </summary>
Public Class Create
    Inherits OneOutputCommand(Of McTilingDocument)

    ''' <summary>
    ''' When False, the document is created without a window or a Documents entry.
    ''' </summary>
    <QuavoFen.IQL.Application.CommandParameter()>
    <DefaultValue(True)>
    Public Property Visible As Boolean = True

    Public Sub New()
    End Sub

    Public Sub New(parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    Private Sub Create_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        '... this code will be executed only once all parameters are valid
        Output.Value = New McTilingDocument("")
    End Sub

    Private Sub Create_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted
        '... this code will be executed as soon as a parameter is assigned 
        ' enabele or disable something or execute part of the command using the value 
        ' of this parameter and set e.cancel = true to prevent the execution of the command
    End Sub

    Private Sub Create_StatusChanged(sender As McCommand, e As System.EventArgs) Handles Me.StatusChanged
        '... this code will be called every time the status is changed
        If Me.Status = McCommand.TaskStatus.Completed AndAlso Output.Value IsNot Nothing AndAlso Visible Then
            ' Opens a window only if the document has none, so a repeated status change adds
            ' no second window or Documents entry.
            If Application.Windows(Output.Value) Is Nothing Then
                Application.WindowsEx.Add(Output.Value, GetType(McTilingView).Name, True, IQL.Application.McWindows.mcTabLocation.mcDefault)
                Application.Documents.Add(Output.Value.Data, Output.Value)
            End If
        End If
    End Sub

End Class
