' Stand-in for the host's document view flags.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDocumentViewFlags
        None = 0
        mcDocumentViewFlagHasImage = 1
        FlagShowLocation = 2
    End Enum
End Namespace
