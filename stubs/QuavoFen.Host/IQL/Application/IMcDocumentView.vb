' Stand-in for the host's document-view interface: a view of a document and the control that shows it.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        ReadOnly Property Control As Object
        ''' <summary>Tells the view that its window closes.</summary>
        Sub OnClose()
    End Interface
End Namespace
