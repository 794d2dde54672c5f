' Stand-in for the host's Interop.IMcWindow: a document window.
Namespace QuavoFen.IQL.Application.Interop
    Public Interface IMcWindow
        ReadOnly Property Document As IMcDocument
    End Interface
End Namespace
