' Dialog whose OK and Cancel buttons set the matching DialogResult and close it; CalName is a
' public field that callers may read or assign.
Imports DevComponents.DotNetBar

Public Class DerivedCalibrationDlg

    Public CalName As String

#Region "Command Handlers"
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Setting DialogResult before closing is what lets ShowDialog return OK to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region
End Class
