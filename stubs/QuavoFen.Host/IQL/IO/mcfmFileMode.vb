' Stand-in for the host's file modes of a stream.
Namespace QuavoFen.IQL.IO
    Public Enum mcfmFileMode
        mcfmRead = 0
        mcfmWrite = 1
        mcfmModeWrite = 1
    End Enum
End Namespace
