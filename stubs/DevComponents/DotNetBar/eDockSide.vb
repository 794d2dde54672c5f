' Stand-in for DevComponents.DotNetBar.eDockSide: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eDockSide
        None
        Left
        Right
        Top
        Bottom
        Document
    End Enum
End Namespace
