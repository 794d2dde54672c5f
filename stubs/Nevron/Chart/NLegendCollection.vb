' Stand-in for Nevron's legends of a chart control.
Namespace Nevron.Chart
    Public Class NLegendCollection
        Inherits List(Of Object)
    End Class
End Namespace
