' Stand-in for the host engine's file compressions.
Namespace QuavoFen.IQL.IO
    Public Enum mcscCompression
        mcscCompressNone = 0
        mcscCompressLZW = 1
        mcscCompressJPEG = 2
    End Enum
End Namespace
