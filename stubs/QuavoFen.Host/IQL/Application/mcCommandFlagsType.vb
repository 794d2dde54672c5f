' Stand-in for the host's mcCommandFlagsType enumeration (the values its callers name).
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum mcCommandFlagsType
        mcfDataCmd = 64
        mcfLineCmd = 1024
        mcfPoint = 524288
        mcfRegionCmd = 4096
        mcfToolProperties = 131072
    End Enum
End Namespace
