' Stand-in for Nevron.Chart.MultiBarMode: how a bar series stands beside the others.
Namespace Nevron.Chart
    Public Enum MultiBarMode
        Series
        Clustered
        Stacked
        StackedPercent
    End Enum
End Namespace
