' Stand-in for DevComponents.DotNetBar.LabelItem: a text item of a bar.
Namespace DevComponents.DotNetBar
    Public Class LabelItem
        Inherits BaseItem
        Public Property Font As System.Drawing.Font
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property TextAlignment As System.Drawing.StringAlignment
        Public Property TextLineAlignment As System.Drawing.StringAlignment

        Protected Overrides Function CreateControl() As System.Windows.Forms.Control
            Return New System.Windows.Forms.Label With {.Text = Text, .AutoSize = True}
        End Function
    End Class
End Namespace
