' Stand-in for Nevron.Chart.NCartesianChart.
Namespace Nevron.Chart
    Public Class NCartesianChart
    End Class
End Namespace
