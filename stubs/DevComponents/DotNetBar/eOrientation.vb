' Stand-in for DevComponents.DotNetBar.eOrientation: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum
End Namespace
