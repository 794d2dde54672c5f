' Stand-in for Nevron.Chart.StandardAxis: the standard axes of a cartesian chart.
Namespace Nevron.Chart
    Public Enum StandardAxis
        PrimaryY = 0
        PrimaryX = 1
        SecondaryY = 2
        SecondaryX = 3
        Depth = 4
        Left = 0
        Bottom = 1
        Right = 2
        Top = 3
    End Enum
End Namespace
