' Stand-in for the host engine's image file input and output: the formats it writes.
Namespace QuavoFen.IQL.IO
    Public Class McStream
        Public Property Format As String = "tif"
        Public Property Compression As mcscCompression = mcscCompression.mcscCompressNone
    End Class
End Namespace
