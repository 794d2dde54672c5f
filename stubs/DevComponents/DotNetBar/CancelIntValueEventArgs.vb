' Stand-in for DevComponents.DotNetBar.CancelIntValueEventArgs: a new integer value that a handler may refuse.
Namespace DevComponents.DotNetBar
    Public Class CancelIntValueEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Property NewValue As Integer
    End Class
End Namespace
