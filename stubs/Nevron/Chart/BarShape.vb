' Stand-in for Nevron's bar shapes.
Namespace Nevron.Chart
    Public Enum BarShape
        Bar = 0
        SmoothEdgeBar = 5
    End Enum
End Namespace
