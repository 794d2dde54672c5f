' Stand-in for the host's high-dynamic-range merge methods.
Namespace QuavoFen.IQL.Operations
    Public Enum mceHDRMethod
        mceHDRLocal = 0
        mceHDRWard = 1
    End Enum
End Namespace
