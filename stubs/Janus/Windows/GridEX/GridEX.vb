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

        Public ReadOnly Property RootTable As GridEXTable
        Public Property AllowAddNew As InheritableBoolean
        Public Property AllowEdit As InheritableBoolean
        Public Property BackgroundImageDrawMode As BackgroundImageDrawMode
        Public Property CellToolTip As CellToolTip
        Public Property ColumnSetHeaders As InheritableBoolean
        Public Property DesignTimeLayout As GridEXLayout
        Public Property GroupByBoxVisible As Boolean
        Public Property NewRowPosition As NewRowPosition
        Public Property VisualStyle As VisualStyle
        Public Property BoundMode As BoundMode
        Public Property FrozenColumns As Integer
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
            AutoGenerateColumns = True
            Dim ds As Object = DataSource
            DataSource = Nothing
            DataSource = ds
            Dim table As DataTable = If(TryCast(ds, DataView)?.Table, TryCast(ds, DataTable))
            If table IsNot Nothing Then
                For Each c As DataGridViewColumn In Columns
                    If table.Columns.Contains(c.DataPropertyName) Then c.HeaderText = table.Columns(c.DataPropertyName).Caption
                Next
            End If
            If ColumnCount > 0 Then Columns(0).Frozen = FrozenColumns > 0
        End Sub

        ''' <summary>The current row.</summary>
        Public Function GetRow() As GridEXRow
            Return If(CurrentRow Is Nothing, Nothing, New GridEXRow(CurrentRow))
        End Function

        Public Shadows ReadOnly Property SelectedItems As List(Of GridEXSelectedItem)
            Get
                Return SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) New GridEXSelectedItem(r)).ToList()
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
    End Class
End Namespace
