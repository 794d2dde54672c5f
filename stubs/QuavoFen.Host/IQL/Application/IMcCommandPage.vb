' Stand-in for the host's dialog page interface: the control the page shows.
Namespace QuavoFen.IQL.Application
    Public Interface IMcCommandPage
        ReadOnly Property Control As Object
    End Interface
End Namespace
