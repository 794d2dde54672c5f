' Stand-in for DevComponents.DotNetBar.PopupOpenEventArgs.
Namespace DevComponents.DotNetBar
    Public Class PopupOpenEventArgs
        Inherits System.EventArgs
        Public Property Cancel As Boolean
    End Class
End Namespace
