' Stand-in for DevComponents.DotNetBar.VScrollBarAdv: a vertical scroll bar.
Namespace DevComponents.DotNetBar
    Public Class VScrollBarAdv
        Inherits System.Windows.Forms.VScrollBar
        Public Property Appearance As eScrollBarAppearance
    End Class
End Namespace
