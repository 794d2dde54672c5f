' Stand-in for DevComponents.AdvTree.AdvTreeCellEventArgs: the cell of a tree event.
Namespace DevComponents.AdvTree
    Public Class AdvTreeCellEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Cell As Cell
        Public Sub New(ByVal action As eTreeAction, ByVal cell As Cell)
            Me.Action = action
            Me.Cell = cell
        End Sub
    End Class
End Namespace
