' Stand-in for Nevron.Chart.NAxisView: the part of the data an axis shows (the base of the views: all of it).
Namespace Nevron.Chart
    Public Class NAxisView
    End Class
End Namespace
