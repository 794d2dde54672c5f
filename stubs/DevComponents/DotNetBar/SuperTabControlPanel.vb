' Stand-in for DevComponents.DotNetBar.SuperTabControlPanel: the page of a tab, shown while its tab is selected.
Namespace DevComponents.DotNetBar
    Public Class SuperTabControlPanel
        Inherits System.Windows.Forms.Panel
        Public Property TabItem As SuperTabItem
    End Class
End Namespace
