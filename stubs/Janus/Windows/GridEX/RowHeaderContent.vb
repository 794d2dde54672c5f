' Stand-in for Janus.Windows.GridEX.RowHeaderContent: what the row headers show.
Namespace Janus.Windows.GridEX
    Public Enum RowHeaderContent
        None
        RowIndex
        RowPosition
        SequenceNumber
    End Enum
End Namespace
