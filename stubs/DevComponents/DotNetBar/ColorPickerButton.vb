' Stand-in for DevComponents.DotNetBar.ColorPickerButton: a button that picks a colour (a colour dialog) and shows it.
Imports System.Drawing

Namespace DevComponents.DotNetBar
    Public Class ColorPickerButton
        Inherits ButtonX

        Public Event SelectedColorChanged As EventHandler

        Public Property AutoExpandOnClick As Boolean
        Public Property SelectedColorImageRectangle As Rectangle

        Private _color As Color = Color.Empty
        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(ByVal value As Color)
                If _color = value Then Return
                _color = value
                BackColor = If(value.A = 0, SystemColors.Control, value)
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If Not AutoExpandOnClick Then Return
            ' This opens the standard colour dialog, unlike DotNetBar, which drops down its own
            ' colour palette.
            Using dlg As New Windows.Forms.ColorDialog With {.Color = SelectedColor}
                If dlg.ShowDialog(FindForm()) = Windows.Forms.DialogResult.OK Then SelectedColor = dlg.Color
            End Using
        End Sub
        Public Property Tooltip As String = ""
    End Class
End Namespace
