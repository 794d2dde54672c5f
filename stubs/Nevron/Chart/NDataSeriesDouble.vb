' Stand-in for Nevron.Chart.NDataSeriesDouble: the values of a series.
Namespace Nevron.Chart
    Public Class NDataSeriesDouble
        Inherits List(Of Double)

        ''' <summary>Adds the numbers of a collection (of any numeric kind) as values.</summary>
        Public Overloads Sub AddRange(ByVal values As ICollection)
            For Each v As Object In values
                Add(Convert.ToDouble(v))
            Next
        End Sub
    End Class
End Namespace
