' Stand-in for DevComponents.DotNetBar.ExpandedChangeEventArgs: how an expandable control changed.
Namespace DevComponents.DotNetBar
    Public Class ExpandedChangeEventArgs
        Inherits EventArgs
        Public Property NewExpandedValue As Boolean
        Public Sub New(ByVal expanded As Boolean)
            NewExpandedValue = expanded
        End Sub
    End Class
End Namespace
