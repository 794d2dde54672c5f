' Stand-in for Janus.Windows.GridEX.GridEXGroupCollection: the groupings of a table; a change raises the grid's
' GroupsChanging (cancellable) and GroupsChanged.
Namespace Janus.Windows.GridEX
    Public Class GridEXGroupCollection
        Implements IEnumerable(Of GridEXGroup)

        Private ReadOnly _grid As GridEX
        Private ReadOnly _items As New List(Of GridEXGroup)

        Public Sub New(ByVal grid As GridEX)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXGroup
            Get
                Return _items(index)
            End Get
        End Property

        Public Sub Add(ByVal group As GridEXGroup)
            If Not _grid.OnGroupsChanging(group) Then Return
            _items.Add(group)
            _grid.OnGroupsChanged()
        End Sub

        ''' <summary>Groups by the column of that key.</summary>
        Public Sub Add(ByVal columnKey As String)
            Dim c As GridEXColumn = _grid.RootTable.Columns(columnKey)
            If c IsNot Nothing Then Add(New GridEXGroup(c))
        End Sub

        Public Sub Add(ByVal column As GridEXColumn)
            Add(New GridEXGroup(column))
        End Sub

        Public Sub Clear()
            If _items.Count = 0 Then Return
            _items.Clear()
            _grid.OnGroupsChanged()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GridEXGroup) Implements IEnumerable(Of GridEXGroup).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
