' Stand-in for Nevron.GraphicsCore.NShadowStyle: the shadow of an element (kept; the stand-in draws none).
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NShadowStyle
        Public Property Type As ShadowType
        Public Property Color As Color = Color.Gray
        Public Property Offset As New NPointL(0, 0)
        Public Property FadeLength As New NLength(0)
    End Class
End Namespace
