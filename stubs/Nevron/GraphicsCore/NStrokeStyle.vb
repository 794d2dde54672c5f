' Stand-in for Nevron's line (border) style.
Namespace Nevron.GraphicsCore
    Public Class NStrokeStyle
        Public Property Color As System.Drawing.Color
        Public Property Width As NLength
    End Class
End Namespace
