' Stand-in for DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs: the box that was checked before and the one checked now.
Namespace DevComponents.DotNetBar.Controls
    Public Class CheckBoxXChangeEventArgs
        Inherits System.EventArgs

        Public Sub New(ByVal oldChecked As CheckBoxX, ByVal newChecked As CheckBoxX)
            Me.OldChecked = oldChecked
            Me.NewChecked = newChecked
        End Sub

        Public ReadOnly Property OldChecked As CheckBoxX
        Public ReadOnly Property NewChecked As CheckBoxX
    End Class
End Namespace
