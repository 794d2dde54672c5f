' Stand-in for Janus.Windows.GridEX.GridEXSortKey: the column the grid is sorted by and the order.
Namespace Janus.Windows.GridEX
    Public Class GridEXSortKey
        Public Sub New(ByVal column As GridEXColumn, ByVal order As SortOrder)
            Me.Column = column
            SortOrder = order
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Public ReadOnly Property SortOrder As SortOrder
    End Class
End Namespace
