' Stand-in for Janus.Windows.GridEX.GridEXColumnCollection: the grid's columns by key.
Namespace Janus.Windows.GridEX
    Public Class GridEXColumnCollection
        Implements IEnumerable(Of GridEXColumn)

        Private ReadOnly _grid As GridEX

        Public Sub New(ByVal grid As GridEX)
            _grid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As GridEXColumn
            Get
                Dim c As System.Windows.Forms.DataGridViewColumn = _grid.Columns(key)
                ' Each read wraps the DataGridView column in a new GridEXColumn, so two reads of
                ' one key give two different objects; the Janus collection holds its column
                ' objects, so there the same key gives the same object back.
                Return If(c Is Nothing, Nothing, New GridEXColumn(c))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXColumn
            Get
                Return New GridEXColumn(_grid.Columns(index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.Columns.Count
            End Get
        End Property

        Public Function Contains(ByVal key As String) As Boolean
            Return _grid.Columns.Contains(key)
        End Function

        Public Function Contains(ByVal column As GridEXColumn) As Boolean
            Return column IsNot Nothing AndAlso _grid.Columns.Contains(column.Column)
        End Function

        Public Sub Clear()
            _grid.Columns.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GridEXColumn) Implements IEnumerable(Of GridEXColumn).GetEnumerator
            Return _grid.Columns.Cast(Of System.Windows.Forms.DataGridViewColumn)().Select(Function(c) New GridEXColumn(c)).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal column As GridEXColumn)
            _grid.Columns.Insert(index, column.Column)
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            _grid.Columns.RemoveAt(index)
        End Sub
    End Class
End Namespace
