' Stand-in for the engine's file stream modes (several spellings of read and write are in use).
Namespace QuavoFen.IQL.IO
    Public Enum mcfmFileMode
        mcfmRead = 1
        mc_fm_read = 1
        mcfmFileMode_ReadOnly = 1
        mcfmWrite = 2
        mc_fm_write = 2
        mcfmFileMode_WriteOnly = 2
        fmSave = 2
    End Enum
End Namespace
