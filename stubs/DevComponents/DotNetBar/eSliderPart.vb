' Stand-in for DevComponents.DotNetBar.eSliderPart: the part of a slider under the mouse.
Namespace DevComponents.DotNetBar
    Public Enum eSliderPart
        None
        BackLower
        BackUpper
        Thumb
    End Enum
End Namespace
