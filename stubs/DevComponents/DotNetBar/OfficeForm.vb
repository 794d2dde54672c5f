' Stand-in for DevComponents.DotNetBar.OfficeForm: an Office-styled form.
Namespace DevComponents.DotNetBar
    Public Class OfficeForm
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
