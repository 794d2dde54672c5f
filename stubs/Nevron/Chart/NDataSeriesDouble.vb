' Stand-in for Nevron's series of values.
Namespace Nevron.Chart
    Public Class NDataSeriesDouble
        Inherits List(Of Double)

        Public Overloads Sub AddRange(ByVal values As ICollection)
            For Each v As Object In values
                Add(CDbl(v))
            Next
        End Sub
    End Class
End Namespace
