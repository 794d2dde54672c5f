' Stand-in for Janus.Windows.GridEX.ScrollBars: the scroll bars of the grid.
Namespace Janus.Windows.GridEX
    Public Enum ScrollBars
        None
        Horizontal
        Vertical
        Both
        Automatic
    End Enum
End Namespace
