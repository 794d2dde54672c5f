' Stand-in for DevComponents.DotNetBar.ItemContainer: an item that groups items.
Namespace DevComponents.DotNetBar
    Public Class ItemContainer
        Inherits BaseItem
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
