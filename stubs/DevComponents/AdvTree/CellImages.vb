' Stand-in for DevComponents.AdvTree.CellImages: the image a cell shows.
Namespace DevComponents.AdvTree
    Public Class CellImages
        Public Property Image As System.Drawing.Image
    End Class
End Namespace
