' Stand-in for the compressions of a stream.
Namespace QuavoFen.IQL.IO
    Public Enum mcsfStreamCompression
        mcsfStreamCompressionNone = 0
    End Enum
End Namespace
