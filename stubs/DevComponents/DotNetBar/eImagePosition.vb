' Stand-in for DevComponents.DotNetBar.eImagePosition.
Namespace DevComponents.DotNetBar
    Public Enum eImagePosition
        Left
        Right
        Top
        Bottom
    End Enum
End Namespace
