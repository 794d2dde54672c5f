' Stand-in for the host's document list: opens image files (and the capture's raw stream files) as documents.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McDocuments
        Private ReadOnly _app As McApplication

        Friend Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        ''' <summary>Opens a file as an image document: an image file, or a raw stream file (.ipraw) of several frames.</summary>
        Public Function OpenFile(ByVal fileName As String, Optional ByVal showWindow As Boolean = True, Optional ByVal format As String = "", Optional ByVal readOnlyFile As Boolean = False, Optional ByVal addToRecent As Boolean = False) As IMcDocument
            Dim image As McImage
            If System.IO.Path.GetExtension(fileName).ToLowerInvariant() = ".ipraw" Then
                image = McRawStream.Read(fileName)
            Else
                Using loaded As System.Drawing.Image = System.Drawing.Image.FromFile(fileName)
                    image = New McImage("", New Bitmap(loaded))
                End Using
            End If
            image.Name = System.IO.Path.GetFileNameWithoutExtension(fileName)
            image.Collection = _app.Images
            If showWindow Then _app.Windows.Add(image)
            Return New McImageDocument(image)
        End Function
    End Class
End Namespace
