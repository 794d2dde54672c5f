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

        Protected Overrides Function CreateItemControl() As Control
            Dim b As New Button With {.Text = Text, .AutoSize = True}
            AddHandler b.Click, Sub()
                                    ' The standard colour dialog stands in for DotNetBar's
                                    ' drop-down colour palette.
                                    Using d As New ColorDialog With {.Color = SelectedColor}
                                        If d.ShowDialog() = DialogResult.OK Then SelectedColor = d.Color
                                    End Using
                                End Sub
            Return b
        End Function
    End Class
End Namespace
