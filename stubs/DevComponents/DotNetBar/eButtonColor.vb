' Stand-in for DevComponents.DotNetBar.eButtonColor.
Namespace DevComponents.DotNetBar
    Public Enum eButtonColor
        Flat
        BlueWithBackground
        MagentaWithBackground
        Office2007WithBackground
        OrangeWithBackground
    End Enum
End Namespace
