' Stand-in for Nevron.GraphicsCore.NGradientFillStyle: a fill that runs from one colour to another.
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NGradientFillStyle
        Inherits NFillStyle

        Public Sub New(ByVal style As GradientStyle, ByVal gradientVariant As GradientVariant, ByVal beginColor As Color, ByVal endColor As Color)
            Me.Style = style
            Me.Variant = gradientVariant
            Me.BeginColor = beginColor
            Me.EndColor = endColor
        End Sub

        Public Property Style As GradientStyle
        Public Property [Variant] As GradientVariant
        Public Property BeginColor As Color
        Public Property EndColor As Color

        Public Overrides Function CreateBrush(ByVal rect As RectangleF) As Brush
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return New SolidBrush(BeginColor)
            ' Here the variant is ignored and both diagonal styles get a straight vertical
            ' gradient, unlike Nevron, which draws them diagonally.
            Dim mode As Drawing2D.LinearGradientMode = If(Style = GradientStyle.Vertical, Drawing2D.LinearGradientMode.Horizontal, Drawing2D.LinearGradientMode.Vertical)
            Return New Drawing2D.LinearGradientBrush(rect, BeginColor, EndColor, mode)
        End Function

        Public Overrides ReadOnly Property MainColor As Color
            Get
                Return EndColor
            End Get
        End Property
    End Class
End Namespace
