' Stand-in for the host's kinds of document data (named under two spellings by the parts).
Namespace QuavoFen.IQL.Application
    Public Enum mcDocumentType
        MC_DOC_IMAGE = 1
        Image = 1
        MC_DOC_IMAGESET = 2
        ImageSet = 2
    End Enum
End Namespace
