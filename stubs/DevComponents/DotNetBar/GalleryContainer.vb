' Stand-in for DevComponents.DotNetBar.GalleryContainer: a scrolling container of items in a popup.
Namespace DevComponents.DotNetBar
    Public Class GalleryContainer
        Inherits ItemContainer

        Public Property DefaultSize As System.Drawing.Size
        Public Property VisibleItem As BaseItem

        Public Sub EnsureVisible(ByVal item As BaseItem)
            VisibleItem = item
        End Sub
    End Class
End Namespace
