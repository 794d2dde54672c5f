' Stand-in for Nevron's paging of a numeric axis.
Namespace Nevron.Chart
    Public Class NNumericAxisPagingView
        Public Property Enabled As Boolean
    End Class
End Namespace
