' Stand-in for the host's document flags.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDocumentFlags
        None = 0
    End Enum
End Namespace
