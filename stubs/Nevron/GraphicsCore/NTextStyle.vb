' Stand-in for Nevron.GraphicsCore.NTextStyle: how text is drawn (fill, shadow, backplane, font).
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NTextStyle
        Public Property FillStyle As NFillStyle = New NColorFillStyle(Color.Black)
        Public Property ShadowStyle As New NShadowStyle()
        Public Property BackplaneStyle As New NBackplaneStyle()
        Public Property FontStyle As New NFontStyle()
    End Class
End Namespace
