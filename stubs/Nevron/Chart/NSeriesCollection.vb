' Stand-in for Nevron.Chart.NSeriesCollection: the series of a chart.
Namespace Nevron.Chart
    Public Class NSeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of NSeries)

        ''' <summary>Adds a new series of the type (a bar or a line series); it is returned.</summary>
        Public Overloads Function Add(ByVal type As SeriesType) As NSeries
            Dim s As NSeries = If(type = SeriesType.Line, CType(New NLineSeries(), NSeries), New NBarSeries())
            Add(s)
            Return s
        End Function
    End Class
End Namespace
