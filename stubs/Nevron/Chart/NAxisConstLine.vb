' Stand-in for Nevron.Chart.NAxisConstLine.
Namespace Nevron.Chart
    Public Class NAxisConstLine
    End Class
End Namespace
