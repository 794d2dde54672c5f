' Stand-in for DevComponents.DotNetBar.eTooltipColor.
Namespace DevComponents.DotNetBar
    Public Enum eTooltipColor
        Office2003
        System
        Yellow
        [Default]
        Gray
    End Enum
End Namespace
