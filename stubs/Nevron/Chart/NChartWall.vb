' Stand-in for Nevron.Chart.NChartWall: a wall of a chart (the back wall is the plot background).
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NChartWall
        Public Property FillStyle As NFillStyle = New NColorFillStyle(Color.White)
        Public Property Visible As Boolean = True
    End Class
End Namespace
