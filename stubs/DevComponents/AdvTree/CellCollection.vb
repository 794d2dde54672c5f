' Stand-in for DevComponents.AdvTree.CellCollection: the cells of a node.
Namespace DevComponents.AdvTree
    Public Class CellCollection
        Inherits System.Collections.ObjectModel.Collection(Of Cell)

        Private ReadOnly _owner As Node

        Public Sub New(ByVal owner As Node)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Cell)
            item.Parent = _owner
            MyBase.InsertItem(index, item)
            _owner.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            _owner.Changed()
        End Sub
    End Class
End Namespace
