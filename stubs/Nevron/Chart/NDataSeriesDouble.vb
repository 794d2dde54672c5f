' Stand-in for Nevron.Chart.NDataSeriesDouble: the values of a series.
Namespace Nevron.Chart
    Public Class NDataSeriesDouble
        Inherits List(Of Double)
    End Class
End Namespace
