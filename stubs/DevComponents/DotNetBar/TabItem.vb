' Stand-in for DevComponents.DotNetBar.TabItem: one tab of a tab strip.
Namespace DevComponents.DotNetBar
    Public Class TabItem
        Public Property Text As String
        Public Property DisplayRectangle As System.Drawing.Rectangle
    End Class
End Namespace
