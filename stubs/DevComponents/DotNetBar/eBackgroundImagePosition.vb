' Stand-in for DevComponents.DotNetBar.eBackgroundImagePosition.
Namespace DevComponents.DotNetBar
    Public Enum eBackgroundImagePosition
        Stretch
        Center
        Tile
        TopLeft
        TopRight
        BottomLeft
        BottomRight
        Left
        Right
    End Enum
End Namespace
