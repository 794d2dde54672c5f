' Stand-in for DevComponents.DotNetBar.eOrientation.
Namespace DevComponents.DotNetBar
    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum
End Namespace
