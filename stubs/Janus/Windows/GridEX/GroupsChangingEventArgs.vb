' Stand-in for Janus.Windows.GridEX.GroupsChangingEventArgs: a change of the grid's grouping about to happen; Cancel stops it.
Namespace Janus.Windows.GridEX
    Public Class GroupsChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class
End Namespace
