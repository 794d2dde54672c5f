' Stand-in for DevComponents.DotNetBar.eStyleBorderType.
Namespace DevComponents.DotNetBar
    Public Enum eStyleBorderType
        None
        Solid
    End Enum
End Namespace
