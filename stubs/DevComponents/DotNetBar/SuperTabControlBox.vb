' Stand-in for DevComponents.DotNetBar.SuperTabControlBox: the menu and close boxes of a tab strip (not shown).
Namespace DevComponents.DotNetBar
    Public Class SuperTabControlBox
        Inherits BaseItem
        Public ReadOnly Property CloseBox As New BaseItem()
        Public ReadOnly Property MenuBox As New BaseItem()
    End Class
End Namespace
