' Stand-in for DevComponents.AdvTree.AdvTreeNodeEventArgs: the node of a tree event.
Namespace DevComponents.AdvTree
    Public Class AdvTreeNodeEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Node As Node
        Public Sub New(ByVal action As eTreeAction, ByVal node As Node)
            Me.Action = action
            Me.Node = node
        End Sub
    End Class
End Namespace
