' Stand-in for the host's file access modes.
Namespace QuavoFen.IQL.IO
    Public Enum mcfmFileMode
        mcfmRead = 1
        mcfmWrite = 2
    End Enum
End Namespace
