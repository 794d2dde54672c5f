' Stand-in for DevComponents.DotNetBar.eCornerType.
Namespace DevComponents.DotNetBar
    Public Enum eCornerType
        Square
        Rounded
    End Enum
End Namespace
