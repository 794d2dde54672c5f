' Stand-in for Nevron.Chart.NRulerStyle: how a scale draws its ruler.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NRulerStyle
        Public Property BorderStyle As New NStrokeStyle()
        Public Property FillStyle As NFillStyle
    End Class
End Namespace
