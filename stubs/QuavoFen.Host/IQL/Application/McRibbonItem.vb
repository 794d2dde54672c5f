' Stand-in for a tab of the host's ribbon (a ribbon tab item: name, visibility, checked).
Namespace QuavoFen.IQL.Application
    Public Class McRibbonItem
        Inherits DevComponents.DotNetBar.RibbonTabItem
    End Class
End Namespace
