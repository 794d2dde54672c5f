' Stand-in for the host's McCheckBox: the DotNetBar check box of the host's dialogs.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McCheckBox
        Inherits DevComponents.DotNetBar.Controls.CheckBoxX
    End Class
End Namespace
