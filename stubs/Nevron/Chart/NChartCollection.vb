' Stand-in for Nevron's charts of a chart control.
Namespace Nevron.Chart
    Public Class NChartCollection
        Inherits List(Of NCartesianChart)
    End Class
End Namespace
