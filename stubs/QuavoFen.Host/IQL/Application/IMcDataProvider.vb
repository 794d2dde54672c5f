' Stand-in for the host's data-provider interface (the data collector's sources).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDataProvider

    End Interface
End Namespace
