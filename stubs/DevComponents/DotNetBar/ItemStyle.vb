' Stand-in for DevComponents.DotNetBar.ItemStyle: the style of a PanelEx; the border is drawn, colours are kept.
Namespace DevComponents.DotNetBar
    Public Class ItemStyle
        Public Property Alignment As System.Drawing.StringAlignment
        Public ReadOnly Property BackColor1 As New ColorEx()
        Public ReadOnly Property BackColor2 As New ColorEx()
        Public ReadOnly Property BorderColor As New ColorEx()
        Public ReadOnly Property ForeColor As New ColorEx()
        Public Property Border As eBorderType
        Public Property GradientAngle As Integer

    End Class
End Namespace
