' Stand-in for Janus.Windows.GridEX.CellToolTip.
Namespace Janus.Windows.GridEX
    Public Enum CellToolTip
        None
        OnSpace
        UseCellToolTipText
        TableTooltip
        ToolTip
    End Enum
End Namespace
