' Stand-in for Janus.Windows.GridEX.HideSelection: how the selection shows while the grid has no focus.
Namespace Janus.Windows.GridEX
    Public Enum HideSelection
        Highlight
        HighlightInactive
        HideSelection
    End Enum
End Namespace
