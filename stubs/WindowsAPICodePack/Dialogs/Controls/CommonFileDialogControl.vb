' Stand-in for the Windows API Code Pack's extra dialog control.
Namespace Microsoft.WindowsAPICodePack.Dialogs.Controls
    Public MustInherit Class CommonFileDialogControl
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
    End Class
End Namespace
