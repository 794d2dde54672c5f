' Stand-in for the host's interface of a view that tells what it shows.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewFlags
        ReadOnly Property DocumentViewFlags As mcDocumentViewFlags
    End Interface
End Namespace
