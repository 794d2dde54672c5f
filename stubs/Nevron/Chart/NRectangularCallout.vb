' Stand-in for Nevron.Chart.NRectangularCallout.
Namespace Nevron.Chart
    Public Class NRectangularCallout
    End Class
End Namespace
