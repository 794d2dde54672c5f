' Stand-in for Nevron.GraphicsCore.NImageFormat: an image format of the exporter (by its MIME type).
Namespace Nevron.GraphicsCore
    Public Class NImageFormat
        Public Sub New(ByVal mimeType As String)
            Me.MimeType = mimeType
        End Sub

        Public ReadOnly Property MimeType As String

        Public Shared Function CreateImageFormat(ByVal mimeType As String) As NImageFormat
            Return New NImageFormat(mimeType)
        End Function
    End Class
End Namespace
