' Stand-in for Janus.Windows.GridEX.RowType: the kinds of grid rows.
Namespace Janus.Windows.GridEX
    Public Enum RowType
        Record
        GroupHeader
        GroupFooter
        TotalRow
        NewRecord
        FilterRow
    End Enum
End Namespace
