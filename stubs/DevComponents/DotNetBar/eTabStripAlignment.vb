' Stand-in for DevComponents.DotNetBar.eTabStripAlignment: where the tabs of a tab control stand.
Namespace DevComponents.DotNetBar
    Public Enum eTabStripAlignment
        Top
        Bottom
        Left
        Right
    End Enum
End Namespace
