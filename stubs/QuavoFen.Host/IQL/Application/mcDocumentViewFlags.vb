' Stand-in for the host's mcDocumentViewFlags: display modes of a view (64 and 272 are transfer views).
Namespace QuavoFen.IQL.Application
    <Flags()> Public Enum mcDocumentViewFlags
        None = 0
        mcViewerOverlay = 1
        Transfer = 64
        Equalization = 16
        BrightnessContrast = 256
    End Enum
End Namespace
