' Stand-in for the host's document-controller interface (its modes of file formats).
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentController
        Enum mcDocumentControllerMode
            Load = 0
            mcDocumentControllerModeRead = 0
            mcDocumentControllerModeWrite = 1
        End Enum
    End Interface
End Namespace
