' Stand-in for the host's document view flags.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDocumentViewFlags
        None = 0
        mcViewerOverlay = 1
    End Enum
End Namespace
