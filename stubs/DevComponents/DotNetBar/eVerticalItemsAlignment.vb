' Stand-in for DevComponents.DotNetBar.eVerticalItemsAlignment: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eVerticalItemsAlignment
        Top
        Middle
        Bottom
    End Enum
End Namespace
