' Stand-in for DevComponents.DotNetBar.LabelItem: a text item.
Namespace DevComponents.DotNetBar
    Public Class LabelItem
        Inherits BaseItem

        Protected Overrides Function CreateControl() As System.Windows.Forms.Control
            Return New System.Windows.Forms.Label With {.Text = Text, .AutoSize = True}
        End Function
    End Class
End Namespace
