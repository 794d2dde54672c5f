' Stand-in for Nevron.Chart.NViewToScale2DTransformation: maps a point of the control to the values of two axes of a chart.
Imports System.Drawing
Imports Nevron.GraphicsCore

Namespace Nevron.Chart
    Public Class NViewToScale2DTransformation
        Private ReadOnly _chart As NCartesianChart
        Private ReadOnly _x As StandardAxis
        Private ReadOnly _y As StandardAxis

        Public Sub New(ByVal context As Object, ByVal chart As NCartesianChart, ByVal xAxis As StandardAxis, ByVal yAxis As StandardAxis)
            _chart = chart
            _x = xAxis
            _y = yAxis
        End Sub

        ''' <summary>The values at the point; False before the chart was drawn.</summary>
        Public Function Transform(ByVal point As NPointF, ByRef result As NVector2DD) As Boolean
            Dim plot As RectangleF = _chart.MarginsArea
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Return False
            Dim ax As NAxis = _chart.Axis(_x), ay As NAxis = _chart.Axis(_y)
            result.X = ax.ScaleConfigurator.ValueAt((point.X - plot.Left) / plot.Width, ax.Scale.ViewRange)
            result.Y = ay.ScaleConfigurator.ValueAt((plot.Bottom - point.Y) / plot.Height, ay.Scale.ViewRange)
            Return True
        End Function
    End Class
End Namespace
