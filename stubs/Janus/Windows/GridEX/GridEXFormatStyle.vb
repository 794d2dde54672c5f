' Stand-in for Janus.Windows.GridEX.GridEXFormatStyle: alignment and image mode of a grid part (kept).
Namespace Janus.Windows.GridEX
    Public Class GridEXFormatStyle
        Public Property LineAlignment As TextAlignment
        Public Property TextAlignment As TextAlignment
        Public Property BackgroundImageDrawMode As BackgroundImageDrawMode
        Public Property BackgroundImage As System.Drawing.Image
        Public Property BackColor As System.Drawing.Color
        Public Property ForeColor As System.Drawing.Color
    End Class
End Namespace
