' Stand-in for DevComponents.DotNetBar.eTooltipColor.
Namespace DevComponents.DotNetBar
    Public Enum eTooltipColor
        Office2003
        [Default]
        System
        Yellow
    End Enum
End Namespace
