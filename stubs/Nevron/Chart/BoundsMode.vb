' Stand-in for Nevron's ways a chart fills its bounds.
Namespace Nevron.Chart
    Public Enum BoundsMode
        None = 0
        Stretch = 1
        Fit = 2
    End Enum
End Namespace
