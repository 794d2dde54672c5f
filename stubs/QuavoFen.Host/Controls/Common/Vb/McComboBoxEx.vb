' Stand-in for the shared controls' extended combo box: a DotNetBar ComboBoxEx.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McComboBoxEx
        Inherits DevComponents.DotNetBar.Controls.ComboBoxEx
    End Class
End Namespace
