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

        ''' <summary>
        ''' The image file formats that can be written or read: each extension pattern with its
        ''' name, into the dictionary given (or a new one).
        ''' </summary>
        Public Sub GetDocumentFormats(ByVal docType As String, ByVal mode As IMcDocumentController.mcDocumentControllerMode, ByRef formats As Object, ByRef formatControls As Object)
            Dim d As IDictionary = TryCast(formats, IDictionary)
            If d Is Nothing Then
                d = New Dictionary(Of String, String)
                formats = d
            End If
            For Each f As String() In {New String() {"*.tif;*.tiff", "TIFF"}, New String() {"*.png", "PNG"}, New String() {"*.bmp", "Bitmap"}, New String() {"*.jpg;*.jpeg", "JPEG"}}
                d(f(0)) = f(1)
            Next
        End Sub
    End Class
End Namespace
