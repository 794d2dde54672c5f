' Stand-in for the host's flags of a document write: a copy to another file, an auto-recover save.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDocumentWritingFlags
        None = 0
        CopyTo = 1
        AutoRecover = 2
    End Enum
End Namespace
