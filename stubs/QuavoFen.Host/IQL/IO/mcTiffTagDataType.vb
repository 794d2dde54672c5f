' Stand-in for the engine's TIFF tag data types (2: ASCII text).
Namespace QuavoFen.IQL.IO
    Public Enum mcTiffTagDataType
        mcttdtByte = 1
        mcttdtAscii = 2
    End Enum
End Namespace
