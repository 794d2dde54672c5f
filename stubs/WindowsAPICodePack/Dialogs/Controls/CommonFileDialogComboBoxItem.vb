' Stand-in for an item of the Windows API Code Pack's combo box.
Namespace Microsoft.WindowsAPICodePack.Dialogs.Controls
    Public Class CommonFileDialogComboBoxItem
        Public Property Text As String = ""

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Class
End Namespace
