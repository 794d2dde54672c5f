' Stand-in for the host's IMcDocument: a document and the data it shows (an image, an image set, ...).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocument
        ReadOnly Property Data As Object
    End Interface
End Namespace
