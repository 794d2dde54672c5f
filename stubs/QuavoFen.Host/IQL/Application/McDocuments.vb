' Stand-in for the host's open documents, by their data.
Namespace QuavoFen.IQL.Application
    Public Class McDocuments
        Private ReadOnly _items As New Dictionary(Of Object, IMcDocument)

        Default Public ReadOnly Property Item(ByVal data As Object) As IMcDocument
            Get
                Return _items(data)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function ContainsKey(ByVal data As Object) As Boolean
            Return data IsNot Nothing AndAlso _items.ContainsKey(data)
        End Function

        Public Sub Add(ByVal document As IMcDocument)
            If document.Data IsNot Nothing Then _items(document.Data) = document
        End Sub

        Public Sub Remove(ByVal data As Object)
            If data IsNot Nothing Then _items.Remove(data)
        End Sub

        ''' <summary>A document can close unless it is modified (the stand-in asks nobody).</summary>
        Public Function CanClose(ByVal document As IMcDocument) As Boolean
            Return True
        End Function

        ''' <summary>Opens a file as an image document: an image file, or a raw stream file (.ipraw) of several frames.</summary>
        Public Function OpenFile(ByVal fileName As String, Optional ByVal showWindow As Boolean = True, Optional ByVal format As String = "", Optional ByVal readOnlyFile As Boolean = False, Optional ByVal addToRecent As Boolean = False) As IMcDocument
            Dim image As QuavoFen.IQL.Engine.McImage
            If System.IO.Path.GetExtension(fileName).ToLowerInvariant() = ".ipraw" Then
                image = McRawStream.Read(fileName)
            Else
                image = QuavoFen.IQL.Engine.McImage.Open(fileName)
            End If
            image.Name = System.IO.Path.GetFileNameWithoutExtension(fileName)
            image.Collection = McApplication.ThisApplication.Images
            If showWindow Then McApplication.ThisApplication.Windows.Add(image)
            Dim document As New McImageDocument(image)
            Add(document)
            Return document
        End Function
        ''' <summary>Adds a document under its data (the key given).</summary>
        Public Sub Add(ByVal data As Object, ByVal document As IMcDocument)
            If data IsNot Nothing Then _items(data) = document
        End Sub

        Public ReadOnly Property Values As ICollection(Of IMcDocument)
            Get
                Return _items.Values
            End Get
        End Property
        ''' <summary>Opens the image files of a folder (all of them when no pattern is given); the documents opened.</summary>
        Public Function OpenFolder(ByVal folder As String, ByVal pattern As String, ByVal showWindows As Boolean) As List(Of IMcDocument)
            Dim docs As New List(Of IMcDocument)
            If String.IsNullOrEmpty(folder) OrElse Not System.IO.Directory.Exists(folder) Then Return docs
            For Each f As String In System.IO.Directory.GetFiles(folder, If(String.IsNullOrEmpty(pattern), "*.*", pattern))
                Try
                    docs.Add(OpenFile(f, showWindows))
                Catch ex As Exception
                End Try
            Next
            Return docs
        End Function
    End Class
End Namespace
