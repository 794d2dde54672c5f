' Stand-in for DevComponents.DotNetBar.PanelDockContainer: the panel of a docked item.
Namespace DevComponents.DotNetBar
    Public Class PanelDockContainer
        Inherits System.Windows.Forms.Panel

        Public Property DockContainerItem As DockContainerItem
    End Class
End Namespace
