' Stand-in for Janus.Windows.GridEX.GridEXSelectedItemCollection: the selected rows of the grid; adding a position
' selects that row.
Imports System.Windows.Forms

Namespace Janus.Windows.GridEX
    Public Class GridEXSelectedItemCollection
        Implements IEnumerable(Of GridEXSelectedItem)

        Private ReadOnly _grid As GridEX

        Public Sub New(ByVal grid As GridEX)
            _grid = grid
        End Sub

        Private ReadOnly Property Items As List(Of GridEXSelectedItem)
            Get
                Return _grid.SelectedRows.Cast(Of DataGridViewRow)().OrderBy(Function(r) r.Index).Select(Function(r) New GridEXSelectedItem(r)).ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.SelectedRows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXSelectedItem
            Get
                Return Items(index)
            End Get
        End Property

        ''' <summary>Selects the row at that position.</summary>
        Public Sub Add(ByVal position As Integer)
            If position >= 0 AndAlso position < _grid.Rows.Count Then _grid.Rows(position).Selected = True
        End Sub

        Public Sub Clear()
            _grid.ClearSelection()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GridEXSelectedItem) Implements IEnumerable(Of GridEXSelectedItem).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
