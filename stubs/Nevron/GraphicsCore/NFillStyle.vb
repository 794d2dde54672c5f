' Stand-in for Nevron.GraphicsCore.NFillStyle: how an area is filled (the base of the fill styles).
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public MustInherit Class NFillStyle
        ''' <summary>The brush that fills a rectangle.</summary>
        Public MustOverride Function CreateBrush(ByVal rect As RectangleF) As Brush

        ''' <summary>The main colour of the fill.</summary>
        Public MustOverride ReadOnly Property MainColor As Color
    End Class
End Namespace
