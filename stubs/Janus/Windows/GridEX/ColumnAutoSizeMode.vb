' Stand-in for Janus.Windows.GridEX.ColumnAutoSizeMode: how a column sizes to its contents.
Namespace Janus.Windows.GridEX
    Public Enum ColumnAutoSizeMode
        AllCells
        AllCellsAndHeader
        DisplayedCells
        ColumnHeader
        None
    End Enum
End Namespace
