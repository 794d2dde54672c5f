' Stand-in for the host's database explorer (the page of the "Database" dialog): the folders and records of the
' data manager's databases as a tree; its current node is the data manager's selection.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application

Namespace McAddInData
    Public Class McDatabasePage
        Inherits TreeView

        Private ReadOnly _manager As McDataManager = McApplication.ThisApplication.DataManager

        Public Sub New()
            Size = New Drawing.Size(300, 400)
            HideSelection = False
            Fill(_manager.SelectedDataNodes.Current.Node)
        End Sub

        ''' <summary>Shows the databases' nodes, the given one selected.</summary>
        Private Sub Fill(ByVal selected As McDataNode)
            Nodes.Clear()
            For Each db As McDatabase In _manager.Databases
                Nodes.Add(TreeNodeOf(db.Root))
            Next
            SelectedNode = FindTreeNode(Nodes, selected)
        End Sub

        Private Shared Function TreeNodeOf(ByVal node As McDataNode) As TreeNode
            Dim t As New TreeNode(If(node.Parent Is Nothing, node.Database.Name, node.Name)) With {.Tag = node}
            t.Nodes.AddRange(node.Children.Select(AddressOf TreeNodeOf).ToArray())
            Return t
        End Function

        Private Shared Function FindTreeNode(ByVal nodes As TreeNodeCollection, ByVal node As McDataNode) As TreeNode
            For Each t As TreeNode In nodes
                If t.Tag Is node Then Return t
                Dim found As TreeNode = FindTreeNode(t.Nodes, node)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ''' <summary>Makes the node at the full path ("Database\Folder\") the current one, shown with the records added since; expand opens it.</summary>
        Public Sub SetCurrent(ByVal path As String, ByVal expand As Boolean)
            Dim node As McDataNode = _manager.FindNode(path)
            If node Is Nothing Then Throw New ArgumentException("No data node " & path)
            _manager.SelectedDataNodes.Current.Node = node
            Fill(node)
            If expand Then SelectedNode.Expand()
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            _manager.SelectedDataNodes.Current.Node = CType(e.Node.Tag, McDataNode)
        End Sub
    End Class
End Namespace
