' Stand-in for DevComponents.DotNetBar.RibbonForm: a form that hosts a ribbon.
Namespace DevComponents.DotNetBar
    Public Class RibbonForm
        Inherits OfficeForm
    End Class
End Namespace
