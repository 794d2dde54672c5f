' Stand-in for the host's file modes of a stream (several spellings of read and write are in use).
Namespace QuavoFen.IQL.IO
    Public Enum mcfmFileMode
        mcfmRead = 0
        mc_fm_read = 0
        mcfmFileMode_ReadOnly = 0
        mcfmWrite = 1
        mcfmModeWrite = 1
        mc_fm_write = 1
        mcfmFileMode_WriteOnly = 1
        fmSave = 1
    End Enum
End Namespace
