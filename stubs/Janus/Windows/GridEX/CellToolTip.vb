' Stand-in for Janus.Windows.GridEX.CellToolTip.
Namespace Janus.Windows.GridEX
    Public Enum CellToolTip
        None
        OnSpace
        UseCellToolTipText
    End Enum
End Namespace
