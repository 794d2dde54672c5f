' Stand-in for Nevron.GraphicsCore.NColorFillStyle: a fill with one colour.
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NColorFillStyle
        Inherits NFillStyle

        Public Sub New()
        End Sub

        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub

        Public Property Color As Color

        Public Overrides Function CreateBrush(ByVal rect As RectangleF) As Brush
            Return New SolidBrush(Color)
        End Function

        Public Overrides ReadOnly Property MainColor As Color
            Get
                Return Color
            End Get
        End Property
    End Class
End Namespace
