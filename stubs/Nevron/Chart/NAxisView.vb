' Stand-in for Nevron's view (shown range) of an axis.
Namespace Nevron.Chart
    Public MustInherit Class NAxisView
    End Class
End Namespace
