' Stand-in for Janus GridEX's aggregate functions of a total row.
Namespace Janus.Windows.GridEX
    Public Enum AggregateFunction
        None = 0
        Count = 1
        Sum = 2
        Average = 3
        Min = 4
        Max = 5
        StdDeviation = 6
    End Enum
End Namespace
