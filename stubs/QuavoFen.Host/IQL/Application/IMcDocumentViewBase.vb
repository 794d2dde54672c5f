' Stand-in for the host's base of a document view: its document and its control.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewBase
        ReadOnly Property Document As IMcDocument
        ReadOnly Property Control As Object
    End Interface
End Namespace
