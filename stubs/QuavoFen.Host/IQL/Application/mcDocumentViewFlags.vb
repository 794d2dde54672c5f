' Stand-in for the host's mcDocumentViewFlags: what a view shows and its display modes (64 and 272 are transfer views).
Namespace QuavoFen.IQL.Application
    <Flags()> Public Enum mcDocumentViewFlags
        None = 0
        mcViewerOverlay = 1
        mcDocumentViewFlagHasImage = 1
        FlagShowLocation = 2
        Equalization = 16
        Transfer = 64
        BrightnessContrast = 256
    End Enum
End Namespace
