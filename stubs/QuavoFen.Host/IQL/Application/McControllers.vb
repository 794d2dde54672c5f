' Stand-in for the host's document controllers: the connected add-ins that implement
' IMcDocumentController, asked in order of priority, for documents and their views; makes
' document views by view name (a part may register its view's maker; otherwise the host's plain
' McView), and lists the image file formats.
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
            Return New McDocumentView(view)
        End Function

        ''' <summary>
        ''' The image file formats that can be written or read: each extension pattern with its
        ''' name, into the dictionary given (or a new one).
        ''' </summary>
        Public Sub GetDocumentFormats(ByVal docType As Object, ByVal mode As IMcDocumentController.mcDocumentControllerMode, ByRef formats As Object, ByRef formatControls As Object)
            Dim d As IDictionary = TryCast(formats, IDictionary)
            If d Is Nothing Then
                d = New Dictionary(Of String, String)
                formats = d
            End If
            For Each f As String() In {New String() {"*.tif;*.tiff", "TIFF"}, New String() {"*.png", "PNG"}, New String() {"*.bmp", "Bitmap"}, New String() {"*.jpg;*.jpeg", "JPEG"}}
                d(f(0)) = f(1)
            Next
        End Sub

        Public ReadOnly Property Items As IEnumerable(Of IMcDocumentController)
            Get
                Return McApplication.ThisApplication.AddIns.Connected.Select(Function(a) TryCast(a.Object, IMcDocumentController)).Where(Function(c) c IsNot Nothing).OrderByDescending(Function(c) c.Priority).ToList()
            End Get
        End Property

        ''' <summary>The document the first controller that takes the data makes of it (kept in Documents).</summary>
        Public Function CreateDocument(ByVal data As Object) As IMcDocument
            For Each c As IMcDocumentController In Items
                Dim d As IMcDocument = c.CreateDocument(data)
                If d IsNot Nothing Then
                    McApplication.ThisApplication.Documents.Add(d)
                    Return d
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>A view of the document from the first controller that makes one.</summary>
        Public Function CreateDocumentView(ByVal document As IMcDocument, Optional ByVal view As String = "") As IMcDocumentView
            For Each c As IMcDocumentController In Items
                Dim v As IMcDocumentView = c.CreateDocumentView(document, view)
                If v IsNot Nothing Then Return v
            Next
            Return CreateDocumentView(CObj(document), view)
        End Function

        ''' <summary>The document the first controller that opens the source (a file, a folder, several files) makes.</summary>
        Public Function LoadDocument(ByVal source As Object, Optional ByVal type As String = "") As IMcDocument
            Dim ordered As IEnumerable(Of IMcDocumentController) = Items
            If TypeOf source Is String Then
                ' A file goes first to the controllers whose open formats name its extension (the host picks by file type).
                Dim pattern As String = "*" & System.IO.Path.GetExtension(CStr(source)).ToLower()
                ordered = ordered.OrderBy(Function(c) If(OpenPatterns(c).Contains(pattern), 0, 1)).ToList()
            End If
            For Each c As IMcDocumentController In ordered
                Dim d As IMcDocument = c.LoadDocument(source)
                If d IsNot Nothing Then
                    McApplication.ThisApplication.Documents.Add(d)
                    Return d
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function OpenPatterns(ByVal c As IMcDocumentController) As List(Of String)
            Dim formats As New Dictionary(Of String, String), controls As Dictionary(Of String, Object) = Nothing
            c.GetDocumentFormats(Nothing, IMcDocumentController.mcDocumentControllerMode.mc_document_open, formats, controls)
            Return formats.Keys.SelectMany(Function(k) k.ToLower().Split(";"c)).ToList()
        End Function

        ''' <summary>The experiment the first experiment controller that opens the file makes.</summary>
        Public Function LoadExperiment(ByVal source As Object) As IMcExperiment
            For Each c As IMcExperimentController In McApplication.ThisApplication.AddIns.Connected.Select(Function(a) TryCast(a.Object, IMcExperimentController)).Where(Function(x) x IsNot Nothing)
                Dim e As IMcExperiment = c.LoadExperiment(source)
                If e IsNot Nothing Then Return e
            Next
            Return Nothing
        End Function
    End Class
End Namespace
