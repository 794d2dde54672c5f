' Stand-in for the Windows API Code Pack's save dialog.
Imports System.Windows.Forms

Namespace Microsoft.WindowsAPICodePack.Dialogs
    Public Class CommonSaveFileDialog
        Inherits CommonFileDialog

        Protected Overrides Function CreateDialog() As FileDialog
            Return New SaveFileDialog()
        End Function
    End Class
End Namespace
