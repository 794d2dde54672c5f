' Stand-in for the host's IMcDocumentViewContextBar: a document view that shows a context bar of controls
' (a right click in the view opens it).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewContextBar
        ReadOnly Property Controls As System.Windows.Forms.Control()
        ReadOnly Property ContextBar As McContextBar
    End Interface
End Namespace
