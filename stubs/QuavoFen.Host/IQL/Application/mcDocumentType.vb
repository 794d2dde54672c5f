' Stand-in for the host's mcDocumentType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    Public Enum mcDocumentType
        Image = 0
        ImageSet = 1
        MC_DOC_IMAGE = 2
        MC_DOC_IMAGESET = 3
        Slicer = 4
        mcDTImageSet = 5
        mcDocTypeImage = 6
        mcDocTypeImageSet = 7
        mcDocumentTypeImage = 8
        mcDocumentTypeImageSequence = 9
        mcDocumentTypeImageSet = 10
        mcDocumentType_BitmapFactory = 11
        mcImageDoc = 12
        mc_doc_Measurement = 13
        mcdtColorComposite = 14
        mcdtImage = 15
    End Enum
End Namespace
