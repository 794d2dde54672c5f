' Stand-in for DevComponents.DotNetBar.eCornerType.
Namespace DevComponents.DotNetBar
    Public Enum eCornerType
        Inherit
        Square
        Rounded
        Diagonal
    End Enum
End Namespace
