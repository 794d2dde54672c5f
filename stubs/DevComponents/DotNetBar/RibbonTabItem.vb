' Stand-in for DevComponents.DotNetBar.RibbonTabItem: a ribbon tab, with the panel of ribbon bars it shows.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Class RibbonTabItem
        Inherits ButtonItem

        Public Property Panel As New RibbonPanel()
    End Class
End Namespace
