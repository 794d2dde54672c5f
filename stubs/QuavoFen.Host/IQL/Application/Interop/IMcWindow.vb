' Stand-in for the host's window interface: a document window.
Namespace QuavoFen.IQL.Application.Interop
    Public Interface IMcWindow
        ReadOnly Property Document As IMcDocument
        ReadOnly Property View As IMcDocumentView
    End Interface
End Namespace
