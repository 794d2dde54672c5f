' Stand-in for DevComponents.DotNetBar.eCornerType: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eCornerType
        Square
        Rounded
        Diagonal
        Inherit
    End Enum
End Namespace
