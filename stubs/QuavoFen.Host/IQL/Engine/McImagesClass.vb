' Stand-in for the engine's images collection as the application hands it out: the open images.
Namespace QuavoFen.IQL.Engine
    Public Class McImagesClass
        Inherits McImages

        ''' <summary>Opens an image file (PNG, TIFF, BMP, JPEG; every page a frame; raw through the "flf" format) as a new image.</summary>
        Public Shadows Function Open(ByVal fileName As String, Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Dim im As McImage = File.Read(fileName)
            Add(im)
            ' An opened image is a document of the application.
            If QuavoFen.IQL.Application.McApplication.ThisApplication IsNot Nothing Then QuavoFen.IQL.Application.McApplication.ThisApplication.Documents.Add(im)
            OnOpen(im, File, flags)
            Return im
        End Function
    End Class
End Namespace
