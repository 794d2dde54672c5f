' Stand-in for the host's document view: the control that shows a document.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        ReadOnly Property Control As System.Windows.Forms.Control
        Sub OnClose()
    End Interface
End Namespace
