' Stand-in for DevComponents.DotNetBar.eStyleBorderType.
Namespace DevComponents.DotNetBar
    Public Enum eStyleBorderType
        None
        Solid
        Dotted
    End Enum
End Namespace
