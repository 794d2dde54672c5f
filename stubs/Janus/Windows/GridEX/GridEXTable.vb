' Stand-in for Janus.Windows.GridEX.GridEXTable: the grid's root table (its columns and sort keys).
Namespace Janus.Windows.GridEX
    Public Class GridEXTable
        Public Sub New(ByVal grid As GridEX)
            Columns = New GridEXColumnCollection(grid)
            SortKeys = New GridEXSortKeyCollection(grid)
        End Sub

        Public ReadOnly Property Columns As GridEXColumnCollection
        Public ReadOnly Property SortKeys As GridEXSortKeyCollection
    End Class
End Namespace
