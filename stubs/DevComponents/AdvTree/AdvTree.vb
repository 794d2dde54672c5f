' Stand-in for DevComponents.AdvTree.AdvTree: a tree with columns. Each shown node is a row: indent, check box, its
' cells (text or hosted control) sized by the columns; a click selects the row, a check box click checks the node.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.AdvTree
    Public Class AdvTree
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize

        Public Event AfterNodeSelect(ByVal sender As Object, ByVal e As AdvTreeNodeEventArgs)
        Public Event AfterCheck(ByVal sender As Object, ByVal e As AdvTreeCellEventArgs)

        Private _updating As Integer
        Private _selected As Node
        Private ReadOnly _rows As New Dictionary(Of Node, Panel)

        Public Sub New()
            Nodes = New NodeCollection(Me)
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Nodes As NodeCollection
        Public ReadOnly Property Columns As New List(Of ColumnHeader)
        Public ReadOnly Property Styles As New List(Of DotNetBar.ElementStyle)
        Public ReadOnly Property BackgroundStyle As New DotNetBar.ElementStyle()
        Public Property NodeStyle As DotNetBar.ElementStyle
        ''' <summary>
        ''' These settings are only stored. The stub draws no connector or grid lines and does no
        ''' drag and drop, all of which the real tree does.
        ''' </summary>
        Public Property NodesConnector As NodeConnector
        Public Property SelectionBoxStyle As eSelectionStyle
        Public Property AllowExternalDrop As Boolean
        ''' <summary>
        ''' This is only stored. The rows handle no double click, whereas the real tree toggles a
        ''' node's expansion on one.
        ''' </summary>
        Public Property DoubleClickTogglesNode As Boolean = True
        Public Property DragDropEnabled As Boolean
        Public Property DragDropNodeCopyEnabled As Boolean
        Public Property ExpandLineColor As Color
        Public Property ExpandWidth As Integer
        Public Property GridLinesColor As Color
        Public Property GridRowLines As Boolean
        Public Property LicenseKey As String
        Public Property MultiNodeDragCountVisible As Boolean
        Public Property MultiNodeDragDropAllowed As Boolean
        Public Property NodeHorizontalSpacing As Integer
        Public Property PathSeparator As String = "\"

        Public Property SelectedNode As Node
            Get
                Return _selected
            End Get
            Set(ByVal value As Node)
                SelectNode(value, eTreeAction.Code)
            End Set
        End Property

        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            RefreshNodes()
        End Sub

        Public Sub ExpandAll()
            BeginUpdate()
            For Each n As Node In Nodes
                n.ExpandAll()
            Next
            EndUpdate()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        ''' <summary>
        ''' No BeforeNodeSelect is raised first, so a handler cannot cancel a selection as it can
        ''' with the real tree. SelectedNodes is also left untouched here, whereas the real tree
        ''' keeps the selected node in it.
        ''' </summary>
        Private Sub SelectNode(ByVal node As Node, ByVal action As eTreeAction)
            If node Is _selected Then Return
            _selected = node
            For Each kv As KeyValuePair(Of Node, Panel) In _rows
                kv.Value.BackColor = If(kv.Key Is node, SystemColors.Highlight, Color.Transparent)
            Next
            RaiseEvent AfterNodeSelect(Me, New AdvTreeNodeEventArgs(action, node))
        End Sub

        ''' <summary>Lays the shown nodes out again as rows (after the nodes or their cells changed).</summary>
        Friend Sub RefreshNodes()
            If _updating > 0 Then Return
            If _selected IsNot Nothing AndAlso _selected.TreeControl IsNot Me Then _selected = Nothing
            SuspendLayout()
            Dim dropped As New Dictionary(Of Node, Panel)(_rows)
            Controls.Clear()
            _rows.Clear()
            Dim y As Integer = 0
            AddRows(Nodes, 0, y)
            ' The dropped rows go with the labels and boxes they made; a cell's hosted control is its node's.
            For Each kv As KeyValuePair(Of Node, Panel) In dropped
                For Each c As Cell In kv.Key.Cells
                    If c.HostedControl IsNot Nothing Then kv.Value.Controls.Remove(c.HostedControl)
                Next
                kv.Value.Dispose()
            Next
            ResumeLayout()
        End Sub

        Private Sub AddRows(ByVal list As NodeCollection, ByVal level As Integer, ByRef y As Integer)
            For Each n As Node In list
                If Not n.Visible Then Continue For
                Dim row As Panel = MakeRow(n, level)
                row.Top = y
                y += row.Height
                Controls.Add(row)
                _rows(n) = row
                If n.Expanded Then AddRows(n.Nodes, level + 1, y)
            Next
        End Sub

        Private Function MakeRow(ByVal n As Node, ByVal level As Integer) As Panel
            Dim row As New Panel With {.Left = 0, .Height = 24, .Width = Math.Max(ClientSize.Width, 100),
                                       .BackColor = If(n Is _selected, SystemColors.Highlight, Color.Transparent)}
            AddHandler row.Click, Sub() SelectNode(n, eTreeAction.Mouse)
            ' A row has no expand button, unlike the real tree's, so a user cannot expand or
            ' collapse nodes. Only code that expands a node, such as ExpandAll, changes what is
            ' shown.
            Dim x As Integer = 4 + level * 16
            If n.CheckBoxVisible Then
                Dim box As New CheckBox With {.Left = x, .Top = 3, .Width = 16, .Height = 18, .Checked = n.Checked}
                AddHandler box.Click, Sub()
                                          SelectNode(n, eTreeAction.Mouse)
                                          n.Checked = box.Checked
                                          RaiseEvent AfterCheck(Me, New AdvTreeCellEventArgs(eTreeAction.Mouse, If(n.Cells.Count > 0, n.Cells(0), Nothing)))
                                      End Sub
                row.Controls.Add(box)
                x += 20
            End If
            Dim total As Integer = Math.Max(ClientSize.Width - 4, 100)
            For i As Integer = 0 To n.Cells.Count - 1
                Dim c As Cell = n.Cells(i)
                Dim w As Integer = 120
                If i < Columns.Count Then w = If(Columns(i).Width.Relative > 0, total * Columns(i).Width.Relative \ 100, Columns(i).Width.Absolute)
                If i = 0 Then w = Math.Max(20, w - (x - 4))
                Dim shown As Control = c.HostedControl
                If shown Is Nothing Then
                    shown = New Label With {.Text = c.Text, .AutoEllipsis = True, .TextAlign = ContentAlignment.MiddleLeft}
                    AddHandler shown.Click, Sub() SelectNode(n, eTreeAction.Mouse)
                    If Columns.Count = 0 Then w = Math.Max(w, TextRenderer.MeasureText(c.Text, Font).Width + 8)
                End If
                shown.SetBounds(x, 1, w, 22)
                row.Controls.Add(shown)
                x += w
            Next
            Return row
        End Function
        Public Property ColumnsVisible As Boolean = True
        Public Property GridColumnLines As Boolean = True
        ''' <summary>The selected nodes.</summary>
        Public ReadOnly Property SelectedNodes As New List(Of Node)

        ''' <summary>The node's index among all nodes shown top to bottom (expanded ones' children included); -1 when it is not in the tree.</summary>
        Public Function GetNodeFlatIndex(ByVal node As Node) As Integer
            Dim index As Integer = 0
            Return If(FlatIndex(Nodes, node, index), index, -1)
        End Function

        Private Shared Function FlatIndex(ByVal nodes As NodeCollection, ByVal target As Node, ByRef index As Integer) As Boolean
            For Each n As Node In nodes
                If n Is target Then Return True
                index += 1
                If n.Expanded AndAlso FlatIndex(n.Nodes, target, index) Then Return True
            Next
            Return False
        End Function
    End Class
End Namespace
