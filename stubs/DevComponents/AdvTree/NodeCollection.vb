' Stand-in for DevComponents.AdvTree.NodeCollection: the nodes of a tree or the child nodes of a node.
Namespace DevComponents.AdvTree
    Public Class NodeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Node)

        Private ReadOnly _node As Node
        Private ReadOnly _tree As AdvTree

        Public Sub New(ByVal owner As Node)
            _node = owner
        End Sub

        Public Sub New(ByVal owner As AdvTree)
            _tree = owner
        End Sub

        Public Sub AddRange(ByVal nodes As Node())
            For Each n As Node In nodes
                Add(n)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Node)
            item.Parent = _node
            item.OwnerTree = _tree
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        ''' <summary>
        ''' In this stub the removed node keeps its Parent and OwnerTree, so its later changes still
        ''' refresh this tree; DotNetBar detaches it.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If _node IsNot Nothing Then _node.Changed() Else _tree.RefreshNodes()
        End Sub
    End Class
End Namespace
