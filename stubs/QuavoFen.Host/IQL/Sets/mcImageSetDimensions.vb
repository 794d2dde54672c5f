' Stand-in for the host's mcImageSetDimensions: the dimensions of an image set.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetDimensions
        Channel
        ZPosition
        Time
        Site
        mcisdChannel = Channel
        mcisdLuminaires = Channel
        mcisdFocalPlanes = ZPosition
        mcisdTimes = Time
        mcisdPositions = Site
        mcImageSetDimensionChannels = 0
        mcImageSetDimensionZ = 1
        mcImageSetDimensionFrames = 2
        mcImageSetDimensionSites = 3
    End Enum
End Namespace
