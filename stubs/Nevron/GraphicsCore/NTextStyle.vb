' Stand-in for Nevron's text style.
Namespace Nevron.GraphicsCore
    Public Class NTextStyle
        Public Property FillStyle As NFillStyle
    End Class
End Namespace
