' Stand-in for DevComponents.DotNetBar.ItemContainer: a row of items.
Namespace DevComponents.DotNetBar
    Public Class ItemContainer
        Inherits BaseItem
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property TitleStyle As New ElementStyle()
    End Class
End Namespace
