' Stand-in for the host's kinds of document data.
Namespace QuavoFen.IQL.Application
    Public Enum mcDocumentType
        MC_DOC_IMAGE = 1
        MC_DOC_IMAGESET = 2
    End Enum
End Namespace
