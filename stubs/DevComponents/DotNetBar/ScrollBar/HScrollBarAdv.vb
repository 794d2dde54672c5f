' Stand-in for DevComponents.DotNetBar.ScrollBar.HScrollBarAdv: a horizontal scroll bar.
Namespace DevComponents.DotNetBar.ScrollBar
    Public Class HScrollBarAdv
        Inherits System.Windows.Forms.HScrollBar
        Public Property Appearance As eScrollBarAppearance
    End Class
End Namespace
