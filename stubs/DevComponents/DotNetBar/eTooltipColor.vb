' Stand-in for DevComponents.DotNetBar.eTooltipColor.
Namespace DevComponents.DotNetBar
    Public Enum eTooltipColor
        Office2003
        [Default]
        System
        Yellow
        Gray
    End Enum
End Namespace
