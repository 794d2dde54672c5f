' Stand-in for the Windows API Code Pack's text box of a file dialog.
Namespace Microsoft.WindowsAPICodePack.Dialogs.Controls
    Public Class CommonFileDialogTextBox
        Inherits CommonFileDialogControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Class
End Namespace
