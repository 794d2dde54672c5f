' Stand-in for the host's options: the groups of option pages (the status bar's among them).
Namespace QuavoFen.IQL.Application
    Public Class McOptions
        Public ReadOnly Property Groups As New List(Of Object) From {New McStatusBarOptions()}

        ''' <summary>The status bar's options (which panes it may show).</summary>
        Public Class McStatusBarOptions
        End Class
    End Class
End Namespace
