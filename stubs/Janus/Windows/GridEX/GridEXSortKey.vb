' Stand-in for Janus.Windows.GridEX.GridEXSortKey: the column the grid is sorted by and the order.
Namespace Janus.Windows.GridEX
    Public Class GridEXSortKey
        Public Sub New(ByVal column As GridEXColumn, ByVal order As SortOrder)
            Me.Column = column
            _order = order
        End Sub

        Public ReadOnly Property Column As GridEXColumn
        Private _order As SortOrder

        ''' <summary>The order; setting it on a key of a grid's sort keys sorts the grid again.</summary>
        Public Property SortOrder As SortOrder
            Get
                Return _order
            End Get
            Set(ByVal value As SortOrder)
                _order = value
                If Owner IsNot Nothing Then Owner.Add(Column.Key, value)
            End Set
        End Property

        Friend Property Owner As GridEXSortKeyCollection
    End Class
End Namespace
