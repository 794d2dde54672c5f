' Stand-in for the host's McTextBox: the DotNetBar text box of the host's dialogs.
Namespace QuavoFen.Controls.Common.Vb
    Public Class McTextBox
        Inherits DevComponents.DotNetBar.Controls.TextBoxX
    End Class
End Namespace
