' Stand-in for the host's interface of a view that wraps another view.
Namespace QuavoFen.IQL.Application
    Public Interface IMcHasBaseDocumentView
        ReadOnly Property BaseDocumentView As IMcDocumentView
    End Interface
End Namespace
