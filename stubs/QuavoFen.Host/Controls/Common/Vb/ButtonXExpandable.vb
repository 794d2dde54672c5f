' Stand-in for QuavoFen.Controls.Common.Vb.ButtonXExpandable: the header button of a collapsible section.
Namespace QuavoFen.Controls.Common.Vb
    Public Class ButtonXExpandable
        Inherits DevComponents.DotNetBar.ButtonX
    End Class
End Namespace
