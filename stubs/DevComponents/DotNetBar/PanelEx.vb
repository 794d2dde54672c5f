' Stand-in for DevComponents.DotNetBar.PanelEx: a panel.
Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' Style is only stored here, and nothing paints it.
    ''' </summary>
    Public Class PanelEx
        Inherits System.Windows.Forms.Panel
        Public Property CanvasColor As System.Drawing.Color
        Public Property DisabledBackColor As System.Drawing.Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ItemStyle()
    End Class
End Namespace
