' Stand-in for DevComponents.DotNetBar.eSliderPart: the part of a slider under the mouse.
Namespace DevComponents.DotNetBar
    Public Enum eSliderPart
        None
        BackLower
        BackUpper
        Thumb
        IncreaseButton = 1
        DecreaseButton = 2
    End Enum
End Namespace
