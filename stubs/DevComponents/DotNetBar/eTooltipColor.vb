' Stand-in for DevComponents.DotNetBar.eTooltipColor.
Namespace DevComponents.DotNetBar
    Public Enum eTooltipColor
        Office2003
        [Default]
    End Enum
End Namespace
