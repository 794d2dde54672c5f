' Stand-in for the Windows API Code Pack's open dialog.
Imports System.Windows.Forms

Namespace Microsoft.WindowsAPICodePack.Dialogs
    Public Class CommonOpenFileDialog
        Inherits CommonFileDialog

        Public Property Multiselect As Boolean

        Protected Overrides Function CreateDialog() As FileDialog
            Return New OpenFileDialog() With {.Multiselect = Multiselect}
        End Function
    End Class
End Namespace
