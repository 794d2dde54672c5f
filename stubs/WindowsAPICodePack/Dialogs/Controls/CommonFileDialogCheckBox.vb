' Stand-in for the Windows API Code Pack's dialog check box.
Namespace Microsoft.WindowsAPICodePack.Dialogs.Controls
    Public Class CommonFileDialogCheckBox
        Inherits CommonFileDialogControl

        Private _checked As Boolean
        Public Event CheckedChanged As EventHandler

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Property IsChecked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If value = _checked Then Return
                _checked = value
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class
End Namespace
