' Stand-in for the host's view flags interface.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewFlags
        ReadOnly Property DocumentViewFlags As mcDocumentViewFlags
    End Interface
End Namespace
