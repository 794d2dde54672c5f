' Stand-in for Janus.Windows.GridEX.BackgroundImageDrawMode.
Namespace Janus.Windows.GridEX
    Public Enum BackgroundImageDrawMode
        Tile
        Center
        Stretch
    End Enum
End Namespace
