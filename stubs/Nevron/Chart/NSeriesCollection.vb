' Stand-in for Nevron.Chart.NSeriesCollection: the series of a chart.
Namespace Nevron.Chart
    Public Class NSeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of NSeries)
    End Class
End Namespace
