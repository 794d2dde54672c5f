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
    End Class
End Namespace
