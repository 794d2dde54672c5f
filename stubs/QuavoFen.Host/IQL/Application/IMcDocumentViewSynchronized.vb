' Stand-in for the host's interface of a view whose zoom and pan follow another view.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewSynchronized
        Property SynchronizeTarget As IMcDocumentView
        Sub SynchronizeTo(ByVal target As IMcDocumentView, Optional ByVal settings As Object = Nothing)
    End Interface
End Namespace
