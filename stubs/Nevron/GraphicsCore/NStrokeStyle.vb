' Stand-in for Nevron.GraphicsCore.NStrokeStyle: how a line is drawn (colour, width, pattern).
Imports System.Drawing

Namespace Nevron.GraphicsCore
    Public Class NStrokeStyle
        Public Property Color As Color = Color.Black
        Public Property Width As New NLength(1, NGraphicsUnit.Pixel)
        Public Property Pattern As LinePattern

        ''' <summary>The pen that draws the line (Nothing when its width is 0).</summary>
        Public Function CreatePen() As Pen
            Dim px As Single = Width.ToPixels(0)
            If px <= 0 Then Return Nothing
            Dim p As New Pen(Color, px)
            If Pattern = LinePattern.Dot Then p.DashStyle = Drawing2D.DashStyle.Dot
            If Pattern = LinePattern.Dash Then p.DashStyle = Drawing2D.DashStyle.Dash
            Return p
        End Function
    End Class
End Namespace
