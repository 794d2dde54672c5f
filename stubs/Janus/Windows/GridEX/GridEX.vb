' Stand-in for Janus.Windows.GridEX.GridEX: a grid bound to a DataView (a DataGridView); check box cells are
' committed as they change, rows are formatted before they paint, and cells draw their image before the text.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Namespace Janus.Windows.GridEX
    Public Class GridEX
        Inherits DataGridView

        Public Shadows Event CellValueChanged As EventHandler(Of ColumnActionEventArgs)
        Public Event FormattingRow As EventHandler(Of RowLoadEventArgs)
        Public Event SizingColumn As EventHandler(Of SizingColumnEventArgs)
        Public Event SortKeysChanged As EventHandler
        Public Event CellUpdated As EventHandler(Of ColumnActionEventArgs)
        Public Event ColumnHeaderClick As EventHandler(Of ColumnActionEventArgs)
        Public Event ColumnMoved As EventHandler(Of ColumnActionEventArgs)
        Public Event MovingColumn As EventHandler(Of MovingColumnEventArgs)
        Public Event GroupsChanging As EventHandler(Of GroupsChangingEventArgs)
        Public Event GroupsChanged As EventHandler(Of GroupsChangedEventArgs)

        Public Sub New()
            RootTable = New GridEXTable(Me)
            AllowUserToAddRows = False
            RowHeadersVisible = False
        End Sub

        Private _rootTable As GridEXTable
        ''' <summary>The grid's table; a new table set here takes the grid's columns.</summary>
        Public Property RootTable As GridEXTable
            Get
                Return _rootTable
            End Get
            Set(ByVal value As GridEXTable)
                _rootTable = If(value Is Nothing OrElse value.Columns IsNot Nothing, value, New GridEXTable(Me))
            End Set
        End Property
        ''' <summary>
        ''' AllowAddNew, AllowEdit, ColumnSetHeaders and GroupByBoxVisible are only stored in this
        ''' stub and never reach the DataGridView. In the Janus grid, they decide whether new rows
        ''' can be added, whether cells can be edited and whether the group-by box shows.
        ''' </summary>
        Public Property AllowAddNew As InheritableBoolean
        Public Property AllowEdit As InheritableBoolean
        Public Property BackgroundImageDrawMode As BackgroundImageDrawMode
        Public Property CellToolTip As CellToolTip
        Public Property ColumnSetHeaders As InheritableBoolean
        Private _layout As GridEXLayout
        ''' <summary>The designer's layout: the columns of its LayoutString's RootTable (Key, Caption; a button column where ButtonStyle is given, its buttons reading its ButtonText).</summary>
        Public Property DesignTimeLayout As GridEXLayout
            Get
                Return _layout
            End Get
            Set(ByVal value As GridEXLayout)
                _layout = value
                If value Is Nothing OrElse value.LayoutString = "" Then Return
                For Each c As Xml.Linq.XElement In Xml.Linq.XElement.Parse(value.LayoutString).Element("RootTable").Element("Columns").Elements()
                    Dim col As DataGridViewColumn = If(c.Element("ButtonStyle") Is Nothing, New DataGridViewTextBoxColumn(),
                        New DataGridViewButtonColumn With {.Text = CStr(c.Element("ButtonText")), .UseColumnTextForButtonValue = c.Element("ButtonText") IsNot Nothing})
                    col.Name = c.Element("Key").Value
                    col.HeaderText = CStr(c.Element("Caption"))
                    Columns.Add(col)
                Next
            End Set
        End Property
        Public Property GroupByBoxVisible As Boolean
        Public Property NewRowPosition As NewRowPosition
        Public Property VisualStyle As VisualStyle
        Public Property BoundMode As BoundMode
        Public Property FrozenColumns As Integer
        ''' <summary>
        ''' This stub makes these format styles but never applies them when painting, unlike the
        ''' Janus grid, which draws the filter, focus, new and ordinary rows with them.
        ''' </summary>
        Public ReadOnly Property FilterRowFormatStyle As New GridEXFormatStyle()
        Public ReadOnly Property FocusCellFormatStyle As New GridEXFormatStyle()
        Public ReadOnly Property NewRowFormatStyle As New GridEXFormatStyle()
        Public ReadOnly Property RowFormatStyle As New GridEXFormatStyle()

        Public Shadows Property SelectionMode As SelectionMode
            Get
                Return If(MultiSelect, SelectionMode.MultipleSelectionSameTable, SelectionMode.SingleSelection)
            End Get
            Set(ByVal value As SelectionMode)
                MultiSelect = (value <> SelectionMode.SingleSelection)
            End Set
        End Property

        Public Property CellSelectionMode As CellSelectionMode
            Get
                Return If(MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect, CellSelectionMode.EntireRow, CellSelectionMode.SingleCell)
            End Get
            Set(ByVal value As CellSelectionMode)
                MyBase.SelectionMode = If(value = CellSelectionMode.EntireRow, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        ''' <summary>Makes the columns from the data source.</summary>
        Public Sub RetrieveStructure()
            ' Mono's DataGridView makes its bound columns anew as its handle is made: made first, the columns made here stay
            ' (with a handle, binding the source again clears the data member, which SetDataBinding sets after it).
            If Not IsHandleCreated Then CreateHandle()
            AutoGenerateColumns = True
            Dim ds As Object = DataSource, member As String = DataMember
            DataSource = Nothing
            SetDataBinding(ds, member)
            Dim table As DataTable = If(TryCast(ds, DataView)?.Table, If(TryCast(ds, DataTable), TryCast(ds, DataSet)?.Tables(member)))
            If table IsNot Nothing Then
                For Each c As DataGridViewColumn In Columns
                    If table.Columns.Contains(c.DataPropertyName) Then c.HeaderText = table.Columns(c.DataPropertyName).Caption
                Next
            End If
            ' Only the first column freezes in this stub, whatever the count. The Janus grid's
            ' FrozenColumns freezes that many leading columns.
            If ColumnCount > 0 Then Columns(0).Frozen = FrozenColumns > 0
        End Sub

        ''' <summary>The current row.</summary>
        Public Function GetRow() As GridEXRow
            Return If(CurrentRow Is Nothing, Nothing, New GridEXRow(CurrentRow))
        End Function

        Public Shadows ReadOnly Property SelectedItems As GridEXSelectedItemCollection
            Get
                Return New GridEXSelectedItemCollection(Me)
            End Get
        End Property

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If IsCurrentCellDirty AndAlso TypeOf CurrentCell Is DataGridViewCheckBoxCell Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellValueChanged(Me, New ColumnActionEventArgs(New GridEXColumn(Columns(e.ColumnIndex))))
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(New GridEXColumn(Columns(e.ColumnIndex))))
        End Sub

        Protected Overrides Sub OnRowPrePaint(ByVal e As DataGridViewRowPrePaintEventArgs)
            RaiseEvent FormattingRow(Me, New RowLoadEventArgs(New GridEXRow(Rows(e.RowIndex))))
            MyBase.OnRowPrePaint(e)
        End Sub

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim img As Image = TryCast(Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, Image)
            If img Is Nothing Then Return
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            Dim s As Integer = e.CellBounds.Height - 4
            e.Graphics.DrawImage(img, e.CellBounds.X + 2, e.CellBounds.Y + 2, s, s)
            TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, New Point(e.CellBounds.X + s + 4, e.CellBounds.Y + 2), e.CellStyle.ForeColor)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            RaiseEvent SizingColumn(Me, New SizingColumnEventArgs(New GridEXColumn(e.Column), e.Column.Width))
        End Sub

        Protected Overrides Sub OnSorted(ByVal e As EventArgs)
            MyBase.OnSorted(e)
            RaiseEvent SortKeysChanged(Me, e)
        End Sub

        Public Event CellEdited As EventHandler(Of ColumnActionEventArgs)
        Public Event ColumnButtonClick As EventHandler(Of ColumnActionEventArgs)
        Public Event EditingCell As EventHandler(Of EditingCellEventArgs)
        Public Event InitCustomEdit As EventHandler(Of InitCustomEditEventArgs)
        Public Event EndCustomEdit As EventHandler(Of EndCustomEditEventArgs)

        ''' <summary>Keys of the columns whose cells a control of the handler of InitCustomEdit edits.</summary>
        Public ReadOnly Property CustomEditColumns As New List(Of String)

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            If e.Cancel OrElse e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
            Dim col As New GridEXColumn(Columns(e.ColumnIndex))
            Dim value As Object = Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim ea As New EditingCellEventArgs(col, value)
            RaiseEvent EditingCell(Me, ea)
            If ea.Cancel Then
                e.Cancel = True
                Return
            End If
            If Not CustomEditColumns.Contains(col.Key) Then Return
            e.Cancel = True
            Dim ie As New InitCustomEditEventArgs(col, value)
            RaiseEvent InitCustomEdit(Me, ie)
            Dim ctl As Control = ie.EditControl
            If ctl Is Nothing Then Return
            ctl.Parent = Me
            ctl.Bounds = GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
            ctl.BringToFront()
            ctl.Focus()
            Dim done As EventHandler = Nothing
            done = Sub(s, a)
                       RemoveHandler ctl.Leave, done
                       RaiseEvent EndCustomEdit(Me, New EndCustomEditEventArgs(col, ctl))
                   End Sub
            AddHandler ctl.Leave, done
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            If e.ColumnIndex >= 0 Then RaiseEvent CellEdited(Me, New ColumnActionEventArgs(New GridEXColumn(Columns(e.ColumnIndex))))
        End Sub

        ''' <summary>A check box ticked by a click or Space takes its new value at once (out of edit mode, as the
        ''' handlers of CellValueChanged may rebind the rows).</summary>
        Private Sub CommitCheckBox()
            If Not IsCurrentCellInEditMode OrElse TypeOf CurrentCell IsNot DataGridViewCheckBoxCell Then Return
            Dim value As Object = CurrentCell.EditedFormattedValue
            CancelEdit()
            CurrentCell.Value = value
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            If e.KeyCode = Keys.Space Then CommitCheckBox()
        End Sub

        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            CommitCheckBox()
            If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then
                RaiseEvent ColumnButtonClick(Me, New ColumnActionEventArgs(New GridEXColumn(Columns(e.ColumnIndex))))
            End If
        End Sub

        ' Members of the grid as the data table, class and measurement list views use it.
        Public Property GroupIndent As Integer = 16
        Public Property GroupTotals As GroupTotals
        Public Property HideSelection As HideSelection
        Public Property ImageList As ImageList
        Public Property KeepRowSettings As Boolean
        Public Property RowHeaderContent As RowHeaderContent
        Public Property SelectOnExpand As Boolean = True
        Public Property AutomaticSort As Boolean = True
        Public Property ColumnAutoSizeMode As ColumnAutoSizeMode

        Public Property RowHeaders As InheritableBoolean
            Get
                Return If(RowHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(ByVal value As InheritableBoolean)
                RowHeadersVisible = (value = InheritableBoolean.True)
            End Set
        End Property

        Public Property ColumnHeaders As InheritableBoolean
            Get
                Return If(ColumnHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(ByVal value As InheritableBoolean)
                ColumnHeadersVisible = (value <> InheritableBoolean.False)
            End Set
        End Property

        ''' <summary>True sizes the columns to fill the grid's width.</summary>
        Public Property ColumnAutoResize As Boolean
            Get
                Return AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End Get
            Set(ByVal value As Boolean)
                AutoSizeColumnsMode = If(value, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property

        Public Sub AutoSizeColumns()
            AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        Public Property HorizontalScrollPosition As Integer
            Get
                Return HorizontalScrollingOffset
            End Get
            Set(ByVal value As Integer)
                HorizontalScrollingOffset = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>Binds the grid to a data source (a table, a view or a data set with the member's table); the member is set after the source, as Mono's grid empties it for a new source.</summary>
        Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
            MyBase.DataSource = dataSource
            MyBase.DataMember = If(dataMember, "")
        End Sub

        ''' <summary>Adds an unbound row of values and returns it.</summary>
        Public Function AddItem(ByVal ParamArray values As Object()) As GridEXRow
            If values.Length = 1 AndAlso TypeOf values(0) Is Object() Then values = CType(values(0), Object())
            While ColumnCount < values.Length
                Columns.Add("Column" & ColumnCount, "")
            End While
            Return New GridEXRow(Rows(Rows.Add(values)))
        End Function

        Public Sub ClearItems()
            Rows.Clear()
        End Sub

        ''' <summary>The row at a position among the records.</summary>
        Public Function GetRow(ByVal position As Integer) As GridEXRow
            If position < 0 OrElse position >= Rows.Count Then Return Nothing
            Return New GridEXRow(Rows(position))
        End Function

        ''' <summary>The records, in the grid's order.</summary>
        Public Function GetDataRows() As GridEXRow()
            Return Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) New GridEXRow(r)).ToArray()
        End Function

        ''' <summary>The grid's top rows: the records, or with groups the group headers of the first grouping (their
        ''' records below them).</summary>
        Public Function GetRows() As GridEXRow()
            Dim records As GridEXRow() = GetDataRows()
            If RootTable.Groups.Count = 0 Then Return records
            ' This stub builds group headers from the first grouping only, and any further
            ' groupings in the table are not nested beneath them, unlike the Janus grid.
            Dim grp As GridEXGroup = RootTable.Groups(0)
            Dim key As String = grp.Column.Key
            Dim heads As New List(Of GridEXRow)
            Dim groups = records.GroupBy(Function(r) r.Cells(key).Value)
            groups = If(grp.SortOrder = SortOrder.Descending, groups.OrderByDescending(Function(g) g.Key), groups.OrderBy(Function(g) g.Key))
            For Each g In groups
                heads.Add(New GridEXRow(grp, g.Key, g.ToArray(), heads.Count))
            Next
            Return heads.ToArray()
        End Function

        ''' <summary>The position of the current row (-1: none); setting it makes that row current.</summary>
        Public Property Row As Integer
            Get
                Return If(CurrentRow Is Nothing, -1, CurrentRow.Index)
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= Rows.Count OrElse ColumnCount = 0 Then Return
                Dim col As Integer = If(CurrentCell Is Nothing, FirstVisibleColumnIndex(), CurrentCell.ColumnIndex)
                If col >= 0 Then CurrentCell = Rows(value).Cells(col)
            End Set
        End Property

        Private Function FirstVisibleColumnIndex() As Integer
            For Each c As DataGridViewColumn In Columns
                If c.Visible Then Return c.Index
            Next
            Return -1
        End Function

        ''' <summary>The first row shown.</summary>
        Public Property FirstRow As Integer
            Get
                Return FirstDisplayedScrollingRowIndex
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < Rows.Count Then FirstDisplayedScrollingRowIndex = value
            End Set
        End Property

        Public Sub EnsureVisible()
            If CurrentRow IsNot Nothing AndAlso Not CurrentRow.Displayed Then FirstRow = CurrentRow.Index
        End Sub

        Public Sub EnsureVisible(ByVal position As Integer)
            If position >= 0 AndAlso position < Rows.Count AndAlso Not Rows(position).Displayed Then FirstRow = position
        End Sub

        ''' <summary>The groups and the record trees show expanded.</summary>
        Public Sub ExpandGroups()
        End Sub

        ''' <summary>
        ''' This body and ExpandGroups above are empty in this stub, so nothing expands. The Janus
        ''' grid's methods expand its group rows and child records.
        ''' </summary>
        Public Sub ExpandRecords()
        End Sub

        ''' <summary>The row position under the mouse pointer (-1: none).</summary>
        Public Function RowPositionFromPoint() As Integer
            Dim p As Point = PointToClient(Cursor.Position)
            Return RowPositionFromPoint(p.X, p.Y)
        End Function

        Public Function RowPositionFromPoint(ByVal x As Integer, ByVal y As Integer) As Integer
            Return HitTest(x, y).RowIndex
        End Function

        ''' <summary>The column under the mouse pointer (Nothing: none).</summary>
        Public Function ColumnFromPoint() As GridEXColumn
            Dim p As Point = PointToClient(Cursor.Position)
            Return ColumnFromPoint(p.X, p.Y)
        End Function

        Public Function ColumnFromPoint(ByVal x As Integer, ByVal y As Integer) As GridEXColumn
            Dim i As Integer = HitTest(x, y).ColumnIndex
            Return If(i < 0, Nothing, New GridEXColumn(Columns(i)))
        End Function

        Friend Function OnGroupsChanging(ByVal group As GridEXGroup) As Boolean
            Dim e As New GroupsChangingEventArgs(group)
            RaiseEvent GroupsChanging(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub OnGroupsChanged()
            RaiseEvent GroupsChanged(Me, New GroupsChangedEventArgs())
        End Sub

        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim t As String = Nothing
            If GridEXCell.ShownTexts.TryGetValue(Rows(e.RowIndex).Cells(e.ColumnIndex), t) Then
                e.Value = t
                e.FormattingApplied = True
            End If
        End Sub
    End Class
End Namespace
