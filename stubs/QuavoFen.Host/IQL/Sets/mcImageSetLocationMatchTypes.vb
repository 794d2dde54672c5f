' Stand-in for the host's ways of matching a location to a source: exact, or the nearest one in bounds.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetLocationMatchTypes
        mcMatchInBounds = 0
        MC_SET_LOCATION_MATCH_BEST = 0
        MC_SET_LOCATION_MATCH_GET_CLOSEST_RESOLUTION_IMAGE = 0
        mcImageSetMatchRecursive = 0
        msmAll = 0
        mcImageSetMatchSingle = 1
        mcImageSetLocationMatchSame = 1
        Exact = 1
        mcImageSetLocationMatchTypeDefault = 0
        mcImageSetLocationMatchLower = 2
    End Enum
End Namespace
