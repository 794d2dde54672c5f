' Stand-in for Janus.Windows.GridEX.GroupsChangedEventArgs: the grid's grouping has changed.
Namespace Janus.Windows.GridEX
    Public Class GroupsChangedEventArgs
        Inherits EventArgs
    End Class
End Namespace
