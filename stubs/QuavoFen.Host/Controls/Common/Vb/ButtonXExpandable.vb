' Stand-in for the host's ButtonXExpandable: a button that shows more of a panel while checked.
Namespace QuavoFen.Controls.Common.Vb
    Public Class ButtonXExpandable
        Inherits DevComponents.DotNetBar.ButtonX
    End Class
End Namespace
