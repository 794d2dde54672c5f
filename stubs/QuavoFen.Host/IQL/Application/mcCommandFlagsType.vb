' Stand-in for the host's mcCommandFlagsType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcCommandFlagsType
        mcfDataCmd = 1
        mcfLineCmd = 2
        mcfPoint = 4
        mcfRegionCmd = 8
        mcfToolProperties = 16
    End Enum
End Namespace
