' Stand-in for the host's kinds of document data (the parts use several names for each). An image is
' 0, the value part 006's image document gives (its DataType returns Nothing).
Namespace QuavoFen.IQL.Application
    Public Enum mcDocumentType
        MC_DOC_IMAGE = 0
        Image = 0
        MC_DOC_IMAGESET = 2
        ImageSet = 2
        mcDTImageSet = 2
        mcDocumentTypeImageSequence = 3
        Slicer = 4
        mc_doc_Measurement = 5
        mcdtColorComposite = 6
        mcDocumentType_BitmapFactory = 10
        mcImageDoc = 0
        mcdtImage = 0
        mcDocTypeImage = 0
        mcDocumentTypeImage = 0
        mcDocTypeImageSet = 2
        mcDocumentTypeImageSet = 2
    End Enum
End Namespace
