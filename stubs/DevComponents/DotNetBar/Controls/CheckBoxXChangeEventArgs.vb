' Stand-in for DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs.
Namespace DevComponents.DotNetBar.Controls
    Public Class CheckBoxXChangeEventArgs
        Inherits System.EventArgs
        Public Sub New()
        End Sub

        Public Sub New(ByVal newChecked As Boolean)
            Me.NewChecked = newChecked
        End Sub

        Public Property NewChecked As Boolean
    End Class
End Namespace
