' Stand-in for Nevron's walls of a chart.
Namespace Nevron.Chart
    Public Enum ChartWallType
        Back = 0
        Floor = 1
    End Enum
End Namespace
