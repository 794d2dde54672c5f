' Stand-in for Janus.Windows.GridEX.GridEXCellCollection: the cells of a row by column key.
Namespace Janus.Windows.GridEX
    Public Class GridEXCellCollection
        Private ReadOnly _row As System.Windows.Forms.DataGridViewRow

        Public Sub New(ByVal row As System.Windows.Forms.DataGridViewRow)
            _row = row
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return If(_row Is Nothing, 0, _row.Cells.Count)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As GridEXCell
            Get
                Return New GridEXCell(If(_row Is Nothing, Nothing, _row.Cells(key)))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXCell
            Get
                Return New GridEXCell(If(_row Is Nothing, Nothing, _row.Cells(index)))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As GridEXColumn) As GridEXCell
            Get
                Return New GridEXCell(If(_row Is Nothing, Nothing, _row.Cells(column.Column.Index)))
            End Get
        End Property
    End Class
End Namespace
