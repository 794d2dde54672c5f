' Stand-in for the host's set file modes.
Namespace QuavoFen.IQL.Sets.IO
    Public Enum mcsfmSetFileMode
        mcsfmOpen = 1
        mcsfmSave = 2
        MC_SETFILE_MODE_WRITE = 2
    End Enum
End Namespace
