' Stand-in for the host's interface of a view that can show another document.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewMutable
        Inherits IMcDocumentView
        Sub SetDocument(ByVal document As IMcDocument)
    End Interface
End Namespace
