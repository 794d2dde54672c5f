' Stand-in for Janus.Windows.GridEX.SortOrder.
Namespace Janus.Windows.GridEX
    Public Enum SortOrder
        None
        Ascending
        Descending
    End Enum
End Namespace
