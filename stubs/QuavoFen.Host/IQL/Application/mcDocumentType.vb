' Stand-in for the host's document types.
Namespace QuavoFen.IQL.Application
    Public Enum mcDocumentType
        mcDocTypeImage = 0
        mcDocumentTypeImage = 0
        mcDocTypeImageSet = 1
        mcDocumentTypeImageSet = 1
    End Enum
End Namespace
