' Stand-in for the host's experiment: a named group of documents.
Namespace QuavoFen.IQL.Application
    Public Interface IMcExperiment
        ReadOnly Property Name As String
        ReadOnly Property Documents As IMcDocument()
    End Interface
End Namespace
