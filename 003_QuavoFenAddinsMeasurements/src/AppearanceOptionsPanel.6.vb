' Declares notification delegates for applying font, label and outline changes; the label one
' carries dirty flags. The class-colour button handler does nothing while updates are ignored;
' otherwise it flips LabelClassColor, records that property on the options' command, then applies
' font changes.
Partial Public Class AppearanceOptionsPanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

    Public Delegate Sub ApplyFontChangesEventEventHandler()
    Public Delegate Sub ApplyLabelChangesEventEventHandler(ByVal flags As QuavoFen.Addins.Measurements.McMMData.enumSFDirtyFlags)
    Public Delegate Sub ApplyOutlineChangesEventEventHandler()


    Private Sub ButtonLblClassColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLblClassColor.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_OptionsLoc.LabelClassColor = Not (m_OptionsLoc.LabelClassColor)
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LabelClassColor)
        ApplyFontChanges()
    End Sub

End Class
