' Stand-in for the host's McComboBox: a combo box of the host's look.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McComboBox
        Inherits DevComponents.DotNetBar.Controls.ComboBoxEx
    End Class
End Namespace
