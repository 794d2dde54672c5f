' Stand-in for the host engine's image file input and output: the formats it writes.
Namespace QuavoFen.IQL.IO
    Public Class McStream
        Public Property Format As String = "tif"
        Public Property Compression As mcscCompression = mcscCompression.mcscCompressNone

        Private Shared ReadOnly _extensions As String() = {"*.tif;*.tiff", "*.png", "*.bmp", "*.jpg;*.jpeg"}
        Private Shared ReadOnly _descriptions As String() = {"TIFF (*.tif)", "PNG (*.png)", "Bitmap (*.bmp)", "JPEG (*.jpg)"}

        ''' <summary>The file extensions and descriptions of the formats for the mode; returns their number.</summary>
        Public Function GetAllFileFormats(ByVal mode As mcfmFileMode, ByRef extensions As Object, ByRef descriptions As Object) As Integer
            extensions = _extensions.Clone()
            descriptions = _descriptions.Clone()
            Return _extensions.Length
        End Function
    End Class
End Namespace
