' Stand-in for Janus.Windows.GridEX.EditMode: when a cell enters edit.
Namespace Janus.Windows.GridEX
    Public Enum EditMode
        EditOn
        EditOff
    End Enum
End Namespace
