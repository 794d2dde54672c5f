' Stand-in for DevComponents.DotNetBar.ColorPickerButton: a button that holds a chosen colour.
Namespace DevComponents.DotNetBar
    Public Class ColorPickerButton
        Inherits ButtonX

        Public Event SelectedColorChanged As System.EventHandler

        Private _color As System.Drawing.Color
        Public Property SelectedColor As System.Drawing.Color
            Get
                Return _color
            End Get
            Set(ByVal value As System.Drawing.Color)
                If _color = value Then Return
                _color = value
                RaiseEvent SelectedColorChanged(Me, System.EventArgs.Empty)
            End Set
        End Property
        Public Property SelectedColorImageRectangle As System.Drawing.Rectangle
    End Class
End Namespace
