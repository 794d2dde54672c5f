' Stand-in for DevComponents.DotNetBar.Office2007Form: a form.
Namespace DevComponents.DotNetBar
    Public Class Office2007Form
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
