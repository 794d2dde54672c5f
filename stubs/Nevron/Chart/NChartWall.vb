' Stand-in for Nevron's wall of a chart (its fill).
Namespace Nevron.Chart
    Public Class NChartWall
        Public Property FillStyle As Nevron.GraphicsCore.NFillStyle
    End Class
End Namespace
