' Stand-in for the host's answers of IsSupported.
Namespace QuavoFen.IQL.Capture
    Public Enum IsSupportedEnum
        mcIsSupportedFalse = 0
        mcIsSupportedTrue = 1
    End Enum
End Namespace
