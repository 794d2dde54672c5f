' Stand-in for the host's mcLineProfilesSampleModes enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcLineProfilesSampleModes
        mcLineProfilesSampleModeSizeDefined = 0
    End Enum
End Namespace
