' Stand-in for the host display behind a view: what it shows.
Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Public Property DisplayWhat As mcDisplayWhat
    End Class
End Namespace
