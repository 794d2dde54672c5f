' Stand-in for DevComponents.AdvTree.ColumnWidth: a column's width, in pixels or in percent of the tree's width.
Namespace DevComponents.AdvTree
    Public Class ColumnWidth
        Public Property Absolute As Integer = 100
        Public Property Relative As Integer
    End Class
End Namespace
