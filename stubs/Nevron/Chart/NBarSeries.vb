' Stand-in for Nevron.Chart.NBarSeries.
Namespace Nevron.Chart
    Public Class NBarSeries
    End Class
End Namespace
