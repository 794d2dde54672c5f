' Stand-in for DevComponents.DotNetBar.TextBoxItem: a text box item of a bar.
Namespace DevComponents.DotNetBar
    Public Class TextBoxItem
        Inherits BaseItem

        Public Property ControlText As String = ""
        Public Property TextBoxWidth As Integer
        Public Property ThemeAware As Boolean
        Public Property WatermarkColor As System.Drawing.Color
    End Class
End Namespace
