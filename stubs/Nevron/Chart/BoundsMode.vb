' Stand-in for Nevron.Chart.BoundsMode: how a chart takes its panel's bounds.
Namespace Nevron.Chart
    Public Enum BoundsMode
        None
        Fit
        Stretch
    End Enum
End Namespace
