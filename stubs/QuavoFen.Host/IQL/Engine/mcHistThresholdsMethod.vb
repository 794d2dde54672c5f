' Stand-in for the host's mcHistThresholdsMethod enumeration (the values its callers name).
Namespace QuavoFen.IQL.Engine
    Public Enum mcHistThresholdsMethod
        None = 0
    End Enum
End Namespace
