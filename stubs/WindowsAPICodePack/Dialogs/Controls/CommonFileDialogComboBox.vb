' Stand-in for the Windows API Code Pack's combo box of a file dialog: items and the selected one.
Namespace Microsoft.WindowsAPICodePack.Dialogs.Controls
    Public Class CommonFileDialogComboBox
        Inherits CommonFileDialogControl

        Public ReadOnly Property Items As New List(Of CommonFileDialogComboBoxItem)
        Public Property SelectedIndex As Integer = -1

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
        End Sub
    End Class
End Namespace
