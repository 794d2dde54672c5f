' Stand-in for the host's interface of a view with a context bar: the bar and the controls
' (ribbon bars) it shows.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentViewContextBar
        ReadOnly Property ContextBar As McContextBar
        ReadOnly Property Controls As System.Windows.Forms.Control()
    End Interface
End Namespace
