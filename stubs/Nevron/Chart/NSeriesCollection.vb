' Stand-in for Nevron's series of a chart.
Namespace Nevron.Chart
    Public Class NSeriesCollection
        Inherits List(Of Object)

        ''' <summary>Adds a new series of the type; it is returned.</summary>
        Public Overloads Function Add(ByVal type As SeriesType) As Object
            Dim s As New NBarSeries()
            MyBase.Add(s)
            Return s
        End Function
    End Class
End Namespace
