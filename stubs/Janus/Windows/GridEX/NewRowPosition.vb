' Stand-in for Janus.Windows.GridEX.NewRowPosition.
Namespace Janus.Windows.GridEX
    Public Enum NewRowPosition
        TopRow
        BottomRow
    End Enum
End Namespace
