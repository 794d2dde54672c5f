' Stand-in for the host's mcThinMode enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcThinMode
        mcThinMode4 = 0
    End Enum
End Namespace
