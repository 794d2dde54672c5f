' Stand-in for the host's mcRegionAccessMode enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcRegionAccessMode
        mcInplaceRA = 0
        mcRACoordSizeRegion = 1
        mcRAReadRegion = 2
        mcRegionAccessMode_R = 3
        mcWriteRA = 4
    End Enum
End Namespace
