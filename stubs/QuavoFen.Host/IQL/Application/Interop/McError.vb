' Stand-in for the host's special argument values.
Namespace QuavoFen.IQL.Application.Interop
    Public Enum McError
        MC_ALL_FRAMES = -1
    End Enum
End Namespace
