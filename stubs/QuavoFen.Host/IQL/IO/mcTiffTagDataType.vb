' Stand-in for the data types of a file tag.
Namespace QuavoFen.IQL.IO
    Public Enum mcTiffTagDataType
        mcTiffTagDTypeByte = 1
        mcttdtByte = 1
        mcttdtAscii = 2
        mcTiffTagDTypeString = 2
        mcTiffTagDTypeLong = 4
        mcTiffTagDTypeFloat = 11
        mcTiffTagDTypeDouble = 12
    End Enum
End Namespace
