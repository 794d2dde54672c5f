' Stand-in for the engine's image set dimensions.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetDimensions
        mcImageSetDimensionChannels = 0
        mcImageSetDimensionZ = 1
        mcImageSetDimensionFrames = 2
        mcImageSetDimensionSites = 3
    End Enum
End Namespace
