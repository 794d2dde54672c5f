' Stand-in for the host's document controllers: makes document views by view name (a part may
' register its view's maker; otherwise the host's plain McView), and lists the image file formats.
Namespace QuavoFen.IQL.Application
    Public Class McControllers
        Private ReadOnly _makers As New Dictionary(Of String, Func(Of Object, IMcDocumentView))(StringComparer.OrdinalIgnoreCase)

        Public Sub RegisterView(ByVal viewName As String, ByVal maker As Func(Of Object, IMcDocumentView))
            _makers(viewName) = maker
        End Sub

        Public Function CreateDocumentView(ByVal document As Object, ByVal viewName As String) As IMcDocumentView
            Dim maker As Func(Of Object, IMcDocumentView) = Nothing
            If _makers.TryGetValue(viewName, maker) Then Return maker(document)
            Dim view As New QuavoFen.IQL.Display.Viewer.McView()
            Dim img As QuavoFen.IQL.Engine.McImage = TryCast(document, QuavoFen.IQL.Engine.McImage)
            If img IsNot Nothing Then view.SetImageToDisplay(img)
            Return New McDocumentView(view) With {.Document = TryCast(document, IMcDocument)}
        End Function

        ''' <summary>The image file formats (extension and description) that can be written or read.</summary>
        Public Sub GetDocumentFormats(ByVal docType As String, ByVal mode As IMcDocumentController.mcDocumentControllerMode, ByRef formats As Object, ByRef formatControls As Object)
            Dim col As New Collection()
            For Each f As String() In {New String() {"tif", "TIFF"}, New String() {"png", "PNG"}, New String() {"bmp", "Bitmap"}, New String() {"jpg", "JPEG"}}
                col.Add(f(1) & " (*." & f(0) & ")|*." & f(0), f(0))
            Next
            formats = col
        End Sub
    End Class
End Namespace
