' Stand-in for DevComponents.DotNetBar.eImagePosition: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eImagePosition
        Left
        Right
        Top
        Bottom
    End Enum
End Namespace
