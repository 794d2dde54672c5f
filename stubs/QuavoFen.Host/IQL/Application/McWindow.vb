' Stand-in for the host's McWindow: a document window, its document and its view.
Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Implements Interop.IMcWindow

        Public Sub New(ByVal document As IMcDocument, ByVal view As IMcDocumentView)
            Me.Document = document
            DocumentView = view
        End Sub

        Public ReadOnly Property Document As IMcDocument Implements Interop.IMcWindow.Document
        Public ReadOnly Property DocumentView As IMcDocumentView
    End Class
End Namespace
