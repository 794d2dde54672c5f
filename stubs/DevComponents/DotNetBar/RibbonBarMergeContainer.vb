' Stand-in for DevComponents.DotNetBar.RibbonBarMergeContainer: a panel of ribbon bars that the
' host merges into its ribbon while the owning window is active.
Namespace DevComponents.DotNetBar
    Public Class RibbonBarMergeContainer
        Inherits System.Windows.Forms.Panel
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ElementStyle()
        Public ReadOnly Property StyleMouseDown As New ElementStyle()
        Public ReadOnly Property StyleMouseOver As New ElementStyle()
    End Class
End Namespace
