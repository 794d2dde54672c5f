' Stand-in for DevComponents.DotNetBar.PanelControl: a panel whose styles are kept (not drawn).
Namespace DevComponents.DotNetBar
    Public Class PanelControl
        Inherits System.Windows.Forms.Panel
        Public Property CanvasColor As System.Drawing.Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ElementStyle()
        Public ReadOnly Property StyleMouseDown As New ElementStyle()
        Public ReadOnly Property StyleMouseOver As New ElementStyle()
    End Class
End Namespace
