' Stand-in for DevComponents.DotNetBar.MessageBoxEx: the styled message box (a plain MessageBox here).
Namespace DevComponents.DotNetBar
    Public Class MessageBoxEx
        Public Shared Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult
            Return System.Windows.Forms.MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
    End Class
End Namespace
