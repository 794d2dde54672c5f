' Stand-in for the host's document controllers: they make the views of a document class.
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Application
    Public Class McControllers
        ''' <summary>A new view of the class for the document (an image viewer for the image view classes).</summary>
        Public Function CreateDocumentView(ByVal document As Object, ByVal viewClass As String) As IMcDocumentView
            Dim view As New McView()
            Dim img As QuavoFen.IQL.Engine.McImage = TryCast(If(TypeOf document Is IMcDocument, CType(document, IMcDocument).Data, document), QuavoFen.IQL.Engine.McImage)
            If img IsNot Nothing Then view.ImageToDisplay = img
            Return New McDocumentView(viewClass, view)
        End Function
    End Class
End Namespace
