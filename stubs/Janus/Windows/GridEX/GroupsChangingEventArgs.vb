' Stand-in for Janus.Windows.GridEX.GroupsChangingEventArgs: a grouping about to change (cancellable).
Namespace Janus.Windows.GridEX
    Public Class GroupsChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public Sub New()
        End Sub

        Public Sub New(ByVal group As GridEXGroup)
            Me.Group = group
        End Sub

        ''' <summary>The group added or removed.</summary>
        Public ReadOnly Property Group As GridEXGroup
    End Class
End Namespace
