' Stand-in for DevComponents.AdvTree.Node: a node of a tree: cells (the first holds its text), child nodes, a check box.
Namespace DevComponents.AdvTree
    Public Class Node
        Inherits System.ComponentModel.Component

        Private _checked As Boolean
        Private _expanded As Boolean
        Private _visible As Boolean = True
        Private _checkBoxVisible As Boolean

        Public Sub New()
            Nodes = New NodeCollection(Me)
            Cells = New CellCollection(Me)
            Cells.Add(New Cell())
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        ''' <summary>
        ''' Only stored in this stub, so no tooltip appears over the node; DotNetBar's Node shows
        ''' this text when the mouse rests on it.
        ''' </summary>
        Public Property Tooltip As String = ""
        Public Property Parent As Node
        Friend Property OwnerTree As AdvTree
        Public ReadOnly Property Nodes As NodeCollection
        Public ReadOnly Property Cells As CellCollection

        ''' <summary>The tree that shows the node (through its parents).</summary>
        Public ReadOnly Property TreeControl As AdvTree
            Get
                Return If(Parent Is Nothing, OwnerTree, Parent.TreeControl)
            End Get
        End Property

        Public ReadOnly Property HasChildNodes As Boolean
            Get
                Return Nodes.Count > 0
            End Get
        End Property

        Public Property Text As String
            Get
                Return If(Cells.Count > 0, Cells(0).Text, "")
            End Get
            Set(ByVal value As String)
                If Cells.Count = 0 Then Cells.Add(New Cell())
                Cells(0).Text = value
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                _checked = value
                Changed()
            End Set
        End Property

        Public Property CheckBoxVisible As Boolean
            Get
                Return _checkBoxVisible
            End Get
            Set(ByVal value As Boolean)
                _checkBoxVisible = value
                Changed()
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(ByVal value As Boolean)
                _expanded = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Sub ExpandAll()
            For Each n As Node In Nodes
                n.ExpandAll()
            Next
            Expanded = True
        End Sub

        Friend Sub Changed()
            Dim tree As AdvTree = TreeControl
            If tree IsNot Nothing Then tree.RefreshNodes()
        End Sub
        ''' <summary>The control hosted in the node's first cell.</summary>
        Public Property HostedControl As System.Windows.Forms.Control
            Get
                Return If(Cells.Count = 0, Nothing, Cells(0).HostedControl)
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                If Cells.Count = 0 Then Cells.Add(New Cell())
                Cells(0).HostedControl = value
            End Set
        End Property

        ''' <summary>The image of the node's first cell.</summary>
        Public Property Image As System.Drawing.Image
            Get
                Return If(Cells.Count = 0, Nothing, Cells(0).Images.Image)
            End Get
            Set(ByVal value As System.Drawing.Image)
                If Cells.Count = 0 Then Cells.Add(New Cell())
                Cells(0).Images.Image = value
            End Set
        End Property

        Public Property NodesIndent As Integer

        Public Sub Expand()
            Expanded = True
        End Sub
    End Class
End Namespace
