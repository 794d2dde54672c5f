' Stand-in for the host's image-set dimensions. The parts name them under several spellings;
' each spelling here is the same dimension.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetDimensions
        McImageSetFrames = 0
        McImageSetChannels = 1
        McChannels = 1
        Channel = 1
        msdChannel = 1
        mcSetX = 1
        McTimePoints = 2
        Time = 2
        msdDate = 2
        mcImageSetDimensionTime = 2
        McZSlice = 3
        ZPosition = 3
        msdPositionZ = 3
        McSites = 4
        Site = 4
        msdSite = 4
        McScan = 5
        msdPositionXY = 5
        McDimensionUser1 = 6
        msdUser1 = 6
        McDimensionUser2 = 7
        msdUser2 = 7
        DimImagePage = 7
        mcisdChannel = 1
        mcisdLuminaires = 1
        mcImageSetDimensionColor = 1
        mcisdTimes = 2
        mcisdFocalPlanes = 3
        mcisdPositions = 4
        mcImageSetDimensionChannels = 0
        mcImageSetDimensionZ = 1
        mcImageSetDimensionFrames = 2
        mcImageSetDimensionSites = 3
    End Enum
End Namespace
