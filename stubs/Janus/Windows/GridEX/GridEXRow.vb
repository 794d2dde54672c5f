' Stand-in for Janus.Windows.GridEX.GridEXRow: a record of the grid (a DataGridView row), or the header of a group
' of records that share a value of the grouping column.
Namespace Janus.Windows.GridEX
    Public Class GridEXRow
        Private ReadOnly _row As System.Windows.Forms.DataGridViewRow
        Private ReadOnly _children As GridEXRow()

        Public Sub New(ByVal row As System.Windows.Forms.DataGridViewRow)
            _row = row
            Cells = New GridEXCellCollection(row)
            RowType = RowType.Record
        End Sub

        ''' <summary>A group header over the records whose grouping column holds the value.</summary>
        Public Sub New(ByVal group As GridEXGroup, ByVal value As Object, ByVal children As GridEXRow(), ByVal position As Integer)
            Me.Group = group
            GroupValue = value
            _children = children
            Me.Position = position
            RowType = RowType.GroupHeader
            GroupCaption = group.Column.Caption & ": " & Convert.ToString(value)
        End Sub

        Public ReadOnly Property Cells As GridEXCellCollection
        Public ReadOnly Property RowType As RowType
        Public ReadOnly Property Group As GridEXGroup
        Public ReadOnly Property GroupValue As Object
        Public Property GroupCaption As String = ""
        Public Property Expanded As Boolean = True

        ''' <summary>The index of the record in the data source (of the DataGridView row); -1 for a group header.</summary>
        Public ReadOnly Property RowIndex As Integer
            Get
                Return If(_row Is Nothing, -1, _row.Index)
            End Get
        End Property

        Private _position As Integer = -1
        ''' <summary>The row's place among the grid's rows.</summary>
        Public Property Position As Integer
            Get
                Return If(_row Is Nothing, _position, _row.Index)
            End Get
            Private Set(ByVal value As Integer)
                _position = value
            End Set
        End Property

        Public ReadOnly Property Children As Integer
            Get
                Return If(_children Is Nothing, 0, _children.Length)
            End Get
        End Property

        ''' <summary>The records under a group header (none under a record).</summary>
        Public Function GetChildRecords() As GridEXRow()
            Return If(_children, New GridEXRow() {})
        End Function

        Public Function GetChildRows() As GridEXRow()
            Return GetChildRecords()
        End Function

        ''' <summary>Starts changing the record's values through its cells.</summary>
        Public Sub BeginEdit()
        End Sub

        ''' <summary>Commits the values set through the cells to the data source.</summary>
        Public Sub EndEdit()
            If _row IsNot Nothing AndAlso TypeOf _row.DataBoundItem Is System.Data.DataRowView Then CType(_row.DataBoundItem, System.Data.DataRowView).EndEdit()
        End Sub

        ''' <summary>The DataGridView row behind a record.</summary>
        Public ReadOnly Property DataGridViewRow As System.Windows.Forms.DataGridViewRow
            Get
                Return _row
            End Get
        End Property

        ''' <summary>The number of records under a group row (1 for a record row).</summary>
        Public Function GetRecordCount() As Integer
            Return If(RowType = RowType.Record, 1, GetChildRecords().Length)
        End Function
    End Class
End Namespace
