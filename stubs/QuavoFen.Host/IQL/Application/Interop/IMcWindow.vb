' Stand-in for the host's Interop.IMcWindow: a document window, its name and document.
Namespace QuavoFen.IQL.Application.Interop
    Public Interface IMcWindow
        ReadOnly Property Name As String
        ReadOnly Property Document As IMcDocument
        ReadOnly Property View As QuavoFen.IQL.Display.Viewer.McView
    End Interface
End Namespace
