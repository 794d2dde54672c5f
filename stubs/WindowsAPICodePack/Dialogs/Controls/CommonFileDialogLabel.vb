' Stand-in for the Windows API Code Pack's label of a file dialog.
Namespace Microsoft.WindowsAPICodePack.Dialogs.Controls
    Public Class CommonFileDialogLabel
        Inherits CommonFileDialogControl

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Class
End Namespace
