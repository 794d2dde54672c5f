' Stand-in for Nevron's gradient fill style: the two colours of a fill.
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NGradientFillStyle
        Inherits NFillStyle
        Public Property BeginColor As Color
        Public Property EndColor As Color
        Public Sub New()
        End Sub
        Public Sub New(ByVal beginColor As Color, ByVal endColor As Color)
            Me.BeginColor = beginColor
            Me.EndColor = endColor
        End Sub
        Public Property Style As GradientStyle
        Public Sub New(ByVal style As GradientStyle, ByVal [variant] As GradientVariant, ByVal beginColor As Color, ByVal endColor As Color)
            Me.New(beginColor, endColor)
            Me.Style = style
        End Sub
        Public Overrides ReadOnly Property MainColor As Color
            Get
                Return EndColor
            End Get
        End Property
    End Class
End Namespace
