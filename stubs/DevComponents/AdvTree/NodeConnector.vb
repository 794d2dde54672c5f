' Stand-in for DevComponents.AdvTree.NodeConnector: the lines between nodes (kept, not drawn).
Namespace DevComponents.AdvTree
    Public Class NodeConnector
        Inherits System.ComponentModel.Component
        Public Property LineColor As System.Drawing.Color
    End Class
End Namespace
