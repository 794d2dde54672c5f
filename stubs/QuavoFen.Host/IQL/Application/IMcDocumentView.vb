' Stand-in for the host's document-view interface: a view of a document and the control that shows it.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        ReadOnly Property Control As Object
    End Interface
End Namespace
