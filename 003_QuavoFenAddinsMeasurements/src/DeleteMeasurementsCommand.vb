' Two commands remove measurements from the data in m_md: one deletes the selected measurements
' and the other deletes all of them. Each does its deletion in OnExecuted, refreshes the backup
' XML, and then hands on to the base OnExecuted. When the base raises SaveUndoState, each pushes
' an undo backup with its own localised label.
Option Explicit On
Option Strict On

Imports QuavoFen.IQL.Application

Public Class DeleteSelectedCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        m_md.DeleteSelected()
        Me.RefreshBackupXML()
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub DeleteSelectedCommand_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SaveUndoState
        m_md.PushBackupMeasurements(LocalString("Selected measurements deleted"), False)
    End Sub
End Class

Public Class DeleteAllCommand
    Inherits MeasurementsCommand

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        m_md.DeleteAll()
        Me.RefreshBackupXML()
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub DeleteAllCommand_SaveUndoState(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SaveUndoState
        m_md.PushBackupMeasurements(LocalString("All measurements deleted"), False)
    End Sub
End Class
