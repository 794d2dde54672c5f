' Stand-in for Nevron's standard axes of a chart.
Namespace Nevron.Chart
    Public Enum StandardAxis
        PrimaryY = 0
        PrimaryX = 1
    End Enum
End Namespace
