' Stand-in for Janus.Windows.GridEX.CellSelectionMode.
Namespace Janus.Windows.GridEX
    Public Enum CellSelectionMode
        SingleCell
        EntireRow
    End Enum
End Namespace
