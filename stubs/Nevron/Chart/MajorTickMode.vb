' Stand-in for Nevron.Chart.MajorTickMode: how a scale places its major ticks.
Namespace Nevron.Chart
    Public Enum MajorTickMode
        AutoMaxCount
        CustomStep
        CustomTicks
        AutoMinDistance
    End Enum
End Namespace
