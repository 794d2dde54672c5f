' Stand-in for DevComponents.DotNetBar.eDockSide: the sides a window docks to.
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
