' Stand-in for DevComponents.DotNetBar.SliderItem: the item behind a slider control.
Namespace DevComponents.DotNetBar
    Public Class SliderItem
        Inherits BaseItem
        Public Property MouseDownPart As eSliderPart = eSliderPart.None
    End Class
End Namespace
