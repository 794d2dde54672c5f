' Stand-in for Nevron.GraphicsCore.NHatchFillStyle: a fill with a hatch pattern.
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NHatchFillStyle
        Inherits NFillStyle

        Public Sub New(ByVal style As Drawing2D.HatchStyle, ByVal foreColor As Color, ByVal backColor As Color)
            Me.Style = style
            Me.ForeColor = foreColor
            Me.BackColor = backColor
        End Sub

        Public Property Style As Drawing2D.HatchStyle
        Public Property ForeColor As Color
        Public Property BackColor As Color

        Public Overrides Function CreateBrush(ByVal rect As RectangleF) As Brush
            Return New Drawing2D.HatchBrush(Style, ForeColor, BackColor)
        End Function

        Public Overrides ReadOnly Property MainColor As Color
            Get
                Return BackColor
            End Get
        End Property
    End Class
End Namespace
