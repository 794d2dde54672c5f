' Stand-in for the engine's region access modes.
Namespace QuavoFen.IQL.Engine
    Public Enum mcRegionAccessMode
        mcRegionAccessMode_R = 1
        mcRegionAccessMode_RW = 3
        mcRAReadRegion = 1
        mcRACoordSizeRegion = 4
        mcWriteRA = 2
        mcInplaceRA = 8
    End Enum
End Namespace
