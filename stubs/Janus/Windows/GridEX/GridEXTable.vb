' Stand-in for Janus.Windows.GridEX.GridEXTable: the grid's root table (its columns, sort keys and groups).
Namespace Janus.Windows.GridEX
    Public Class GridEXTable
        Private _grid As GridEX

        Public Sub New()
        End Sub

        Public Sub New(ByVal grid As GridEX)
            _grid = grid
            Columns = New GridEXColumnCollection(grid)
            SortKeys = New GridEXSortKeyCollection(grid)
            Groups = New GridEXGroupCollection(grid)
        End Sub

        Public Property Columns As GridEXColumnCollection
        Public Property SortKeys As GridEXSortKeyCollection
        Public Property Groups As GridEXGroupCollection
        Public ReadOnly Property SelfReferencingSettings As New GridEXSelfReferencingSettings()
        Public Property HierarchicalMode As HierarchicalMode

        ''' <summary>
        ''' Forwards to the grid, so the table has no value of its own; in Janus, Default on a table
        ''' follows the grid.
        ''' </summary>
        Public Property AllowEdit As InheritableBoolean
            Get
                Return _grid.AllowEdit
            End Get
            Set(ByVal value As InheritableBoolean)
                _grid.AllowEdit = value
            End Set
        End Property

        Public Property ColumnHeaders As InheritableBoolean
            Get
                Return _grid.ColumnHeaders
            End Get
            Set(ByVal value As InheritableBoolean)
                _grid.ColumnHeaders = value
            End Set
        End Property
    End Class
End Namespace
