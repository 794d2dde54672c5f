' Stand-in for DevComponents.DotNetBar.SuperTabStripSelectedTabChangingEventArgs: a tab is about to be selected (can be cancelled).
Namespace DevComponents.DotNetBar
    Public Class SuperTabStripSelectedTabChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly Property OldValue As BaseItem
        Public ReadOnly Property NewValue As BaseItem
        Public Sub New(ByVal oldValue As BaseItem, ByVal newValue As BaseItem)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
    End Class
End Namespace
