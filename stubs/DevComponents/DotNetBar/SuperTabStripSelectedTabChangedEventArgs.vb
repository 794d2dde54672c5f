' Stand-in for DevComponents.DotNetBar.SuperTabStripSelectedTabChangedEventArgs: a tab was selected.
Namespace DevComponents.DotNetBar
    Public Class SuperTabStripSelectedTabChangedEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property OldValue As BaseItem
        Public ReadOnly Property NewValue As BaseItem
        Public Sub New(ByVal oldValue As BaseItem, ByVal newValue As BaseItem)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub

        Public ReadOnly Property OldTab As SuperTabItem
            Get
                Return TryCast(OldValue, SuperTabItem)
            End Get
        End Property
        Public ReadOnly Property NewTab As SuperTabItem
            Get
                Return TryCast(NewValue, SuperTabItem)
            End Get
        End Property
    End Class
End Namespace
