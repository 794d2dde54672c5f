' Stand-in for Janus.Windows.GridEX.GridEXSortKeyCollection: the grid's sort (one key, as a DataGridView sorts).
Namespace Janus.Windows.GridEX
    Public Class GridEXSortKeyCollection
        Private ReadOnly _grid As GridEX

        Public Sub New(ByVal grid As GridEX)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return If(_grid.SortedColumn Is Nothing, 0, 1)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXSortKey
            Get
                If index <> 0 OrElse _grid.SortedColumn Is Nothing Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return New GridEXSortKey(New GridEXColumn(_grid.SortedColumn), If(_grid.SortOrder = System.Windows.Forms.SortOrder.Descending, SortOrder.Descending, SortOrder.Ascending))
            End Get
        End Property

        Public Sub Add(ByVal sortKey As GridEXSortKey)
            Add(sortKey.Column.Key, sortKey.SortOrder)
        End Sub

        ''' <summary>Sorts the grid by the column of that key.</summary>
        Public Sub Add(ByVal key As String, ByVal order As SortOrder)
            Dim c As System.Windows.Forms.DataGridViewColumn = _grid.Columns(key)
            If c Is Nothing Then Return
            _grid.Sort(c, If(order = SortOrder.Descending, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
        End Sub

        ''' <summary>Drops the sort: the rows return to the data source's order.</summary>
        Public Sub Clear()
            If _grid.SortedColumn Is Nothing Then Return
            Dim view As System.Data.DataView = TryCast(_grid.DataSource, System.Data.DataView)
            If view IsNot Nothing Then view.Sort = ""
        End Sub

        ''' <summary>Sorts the grid by a column (ascending); the key returned sets the order.</summary>
        Public Function Add(ByVal column As GridEXColumn) As GridEXSortKey
            Add(column.Key, SortOrder.Ascending)
            Return New GridEXSortKey(column, SortOrder.Ascending) With {.Owner = Me}
        End Function
    End Class
End Namespace
