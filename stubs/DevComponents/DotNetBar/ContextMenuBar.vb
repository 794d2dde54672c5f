' Stand-in for DevComponents.DotNetBar.ContextMenuBar: the bar that holds an add-in's popup menus.
Namespace DevComponents.DotNetBar
    Public Class ContextMenuBar
        Inherits Bar
    End Class
End Namespace
