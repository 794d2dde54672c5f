' Stand-in for DevComponents.DotNetBar.ItemStyle: a panel's colours by colour-scheme part (kept, not drawn).
Namespace DevComponents.DotNetBar
    Public Class ItemStyle
        Public Property Alignment As System.Drawing.StringAlignment
        Public Property BackColor1 As New ColorEx()
        Public Property BackColor2 As New ColorEx()
        Public Property BorderColor As New ColorEx()
        Public Property ForeColor As New ColorEx()
        Public Property GradientAngle As Integer
    End Class
End Namespace
