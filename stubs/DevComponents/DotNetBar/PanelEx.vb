' Stand-in for DevComponents.DotNetBar.PanelEx: a styled panel.
Imports System.Drawing

Namespace DevComponents.DotNetBar
    Public Class PanelEx
        Inherits System.Windows.Forms.Panel

        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property CanvasColor As Color
        Public Property DisabledBackColor As Color
        Public Property Style As New ElementStyle()
    End Class
End Namespace
