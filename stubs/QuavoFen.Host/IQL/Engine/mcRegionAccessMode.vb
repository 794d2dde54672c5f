' Stand-in for the engine's region access modes.
Namespace QuavoFen.IQL.Engine
    <Flags>
    Public Enum mcRegionAccessMode
        mcRegionAccessMode_R = 1
        mcRegionAccessMode_RW = 3
        mcWriteRA = 2
        mcInplaceRA = 8
        mcRAReadRegion = 32
        mcRACoordSizeRegion = 64
    End Enum
End Namespace
