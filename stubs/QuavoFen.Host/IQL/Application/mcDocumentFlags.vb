' Stand-in for the host's document flags: which file commands a document offers, and its state.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcDocumentFlags
        mcdfNone = 0
        MC_DOCFLAG_SAVE = 1
        Saveable = 1
        MC_DOCFLAG_SAVEAS = 2
        Fileable = 2
        MC_DOCFLAG_SAVE_TO_ORIGINAL = 4
        Dirty = 8
        None = 0
    End Enum
End Namespace
