' Stand-in for DevComponents.DotNetBar.eButtonColor: the values the designers set.
Namespace DevComponents.DotNetBar
    Public Enum eButtonColor
        Flat
        BlueWithBackground
        OrangeWithBackground
        MagentaWithBackground
        Office2007WithBackground
        BlueOrb
    End Enum
End Namespace
