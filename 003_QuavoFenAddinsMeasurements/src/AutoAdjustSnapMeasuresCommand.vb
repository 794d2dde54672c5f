''' <summary>
''' Snaps all features at once with AutoAdjustAllFeatures and saves the last valid XML when
''' ShouldBackup is set, then completes through the base class. Its SaveUndoState handler pushes a
''' backup labelled with a localized "Measurements snapped" text.
''' </summary>
Public Class AutoAdjustSnapMeasuresCommand
    Inherits MeasurementsCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        m_md.AutoAdjustAllFeatures()
        If Me.ShouldBackup Then m_md.SaveLastValidXML()
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub Me_SaveUndoState(sender As Object, e As System.EventArgs) Handles MyBase.SaveUndoState
        m_md.PushBackupMeasurements(LocalString("Measurements snapped"))
    End Sub
End Class
