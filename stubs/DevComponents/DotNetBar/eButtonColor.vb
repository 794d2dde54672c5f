' Stand-in for DevComponents.DotNetBar.eButtonColor.
Namespace DevComponents.DotNetBar
    Public Enum eButtonColor
        None
        OrangeWithBackground
        MagentaWithBackground
    End Enum
End Namespace
