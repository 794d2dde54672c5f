' Stand-in for DevComponents.DotNetBar.DockContainerItem: a docked item and the bar that contains it.
Namespace DevComponents.DotNetBar
    Public Class DockContainerItem
        Inherits BaseItem
        Public Property ContainerControl As Object
        Public Property Control As System.Windows.Forms.Control
    End Class
End Namespace
