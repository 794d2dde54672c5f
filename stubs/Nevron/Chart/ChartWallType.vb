' Stand-in for Nevron.Chart.ChartWallType: the walls of a chart.
Namespace Nevron.Chart
    Public Enum ChartWallType
        Back
        Floor
        Left
        Right
    End Enum
End Namespace
