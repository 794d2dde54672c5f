' Stand-in for the host's mcSourceFlagsType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcSourceFlagsType
        mcsfPropertyCurrentValue = 1
    End Enum
End Namespace
