' Stand-in for DevComponents.DotNetBar.ItemContainer: an item that groups items.
Namespace DevComponents.DotNetBar
    Public Class ItemContainer
        Inherits BaseItem
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property ItemSpacing As Integer
        Public Property LayoutOrientation As eOrientation
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
