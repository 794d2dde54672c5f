' Stand-in for DevComponents.DotNetBar.ColorPickerDropDown: a button that picks a colour.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class ColorPickerDropDown
        Inherits ButtonItem

        Public Property SelectedColorImageRectangle As Rectangle

        Public Event SelectedColorChanged As EventHandler

        Private _color As Color
        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(ByVal value As Color)
                If _color = value Then Return
                _color = value
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class
End Namespace
