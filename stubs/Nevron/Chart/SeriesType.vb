' Stand-in for Nevron's kinds of series.
Namespace Nevron.Chart
    Public Enum SeriesType
        Bar = 0
        Line = 1
    End Enum
End Namespace
