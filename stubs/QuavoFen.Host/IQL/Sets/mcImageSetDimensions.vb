' Stand-in for the host's image-set dimensions, numbered as the parts' code reads them (channel 0,
' Z 1, scan 2, site 3, time 4, user 5 and 6; the frames of a source image last). The parts name
' them under several spellings; each spelling here is the same dimension.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetDimensions
        McImageSetChannels = 0
        McChannels = 0
        msdChannel = 0
        mcSetX = 0
        Channel = 0
        mcisdChannel = 0
        mcisdLuminaires = 0
        mcImageSetDimensionColor = 0
        McZSlice = 1
        msdPositionZ = 1
        ZPosition = 1
        mcisdFocalPlanes = 1
        McScan = 2
        msdPositionXY = 2
        McSites = 3
        msdSite = 3
        Site = 3
        mcisdPositions = 3
        McTimePoints = 4
        msdDate = 4
        mcImageSetDimensionTime = 4
        Time = 4
        mcisdTimes = 4
        McDimensionUser1 = 5
        msdUser1 = 5
        McDimensionUser2 = 6
        msdUser2 = 6
        McImageSetFrames = 7
        DimImagePage = 7
        mcImageSetDimensionChannels = 0
        mcImageSetDimensionZ = 1
        mcImageSetDimensionFrames = 4
        mcImageSetDimensionSites = 3
        mcImageSetDimensionT = 4
        [None] = -1
        C = 0
        X = 2
        Y = 2
        Z = 1
        T = 4
        L = 0
        S = 3
        set_cf = 8
        Undefined = -1
        mcImageSetDimensionChannel = 0
        mcImageSetDimensionResolution = 9
        mcImageSetDimensionScan = 2
        mcImageSetDimensionWell = 10
        mcImageSetDimensionUser2 = 6
    End Enum
End Namespace
