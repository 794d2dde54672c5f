' Stand-in for the host's mcOptionFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    <Flags>
    Public Enum mcOptionFlags
        foUpdateCompatibleObjects = 1
        foUpdateLabel = 2
        mcOptionFlagIsDeleted = 4
        mcOptionFlagSkipNewItems = 8
        mcOptionFlagSkipNonValidRegion = 16
        mcOptionFlagSkipReferences = 32
        mcOptionFlagsMaskContainsRLC = 64
        mcOptionFlags_ForceEightConnectivity = 128
        mcOptionFlags_OperationPerformed = 256
        mcOptionFlags_OutlinePixelTiles = 512
        mcOptionHighQuality = 1024
        mcOptionNone = 2048
        mcOptionRegionNoHoles = 4096
        mcOptionRegionNoInvert = 8192
        mcfDontProcessHoles = 16384
        mcfRegions_DisplayOnCreation = 32768
        mcfRegions_FillHoles = 65536
        moAutoPeakConvexityPawls = 131072
        moDontKeepBitmap = 262144
        moNeighborHood8 = 524288
        moPixelTileOutlining = 1048576
    End Enum
End Namespace
