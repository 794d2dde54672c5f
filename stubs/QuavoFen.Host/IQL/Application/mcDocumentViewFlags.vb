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
        mcdvfNoZoom = 512
        DocumentViewFlags_ViewRelatedActiveOverlays = 1024
        FullSetAsComposite = 2048
        MC_DOCVIEW_WINDOW_VIEW = 4096
        SlicingSupported = 8192
        TransformInterfacesSupported = 16384
        mcDocumentViewFlagsMerge = 32768
        mcDocumentViewFlagsZStack = 65536
    End Enum
End Namespace
