' Moves the selected measurement objects in one of two ways. Without FromOverlay it moves them by
' the (Cx, Cy) offset through the measurement data. With FromOverlay it commits moves already made
' on the overlay: it marks parents dirty, rebuilds each selected sub-feature and saves the last
' valid XML when ShouldBackup is set. The undo handler pushes a backup only for the offset path.
Imports QuavoFen.IQL.Application
Public Class MoveSelectedObjectsCommand
    Inherits MeasurementsCommand
    <CommandParameter()> Public Property Cx() As Single = 0
    <CommandParameter()> Public Property Cy() As Single = 0
    Public Property [FromOverlay]() As Boolean = False

    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then Exit Sub
        If [FromOverlay] Then

            m_md.SetDirtyParents()
            ' ToArray iterates a copy of the selection, so changes RebuildSubFeature makes to the
            ' selected set do not affect the loop.
            For Each sf As McMMSubFeature In m_md.SelectedSubFeatures.ToArray
                m_md.RebuildSubFeature(sf)
            Next
            If ShouldBackup Then
                m_md.SaveLastValidXML()
            End If
            m_md.SetImageModified(m_md.Options.SaveMeasToFile, True)
        Else

            m_md.MoveSelectedObjects( _
                Cx, _
                Cy _
            )
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub MoveSelectedObjectsCommand_SaveUndoState(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SaveUndoState
        If [FromOverlay] Then Exit Sub

        m_md.PushBackupMeasurements(LocalString("Selected measurements moved"), False)
    End Sub
End Class
