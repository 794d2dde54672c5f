' Stand-in for DevComponents.DotNetBar.ItemContainer: a group of items laid out in a row or column.
Namespace DevComponents.DotNetBar
    Public Class ItemContainer
        Inherits BaseItem
    End Class
End Namespace
