' Stand-in for the host's data provider of a document (data explorer).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDataProvider
    End Interface
End Namespace
