' Stand-in for the host's document flags: which file commands a document offers.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDocumentFlags
        MC_DOCFLAG_SAVE = 1
        MC_DOCFLAG_SAVEAS = 2
        MC_DOCFLAG_SAVE_TO_ORIGINAL = 4
    End Enum
End Namespace
