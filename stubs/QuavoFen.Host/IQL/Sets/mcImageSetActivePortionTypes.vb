' Stand-in for the host's parts of a set a view uses: whole set, region (or surface) or cross-section.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetActivePortionTypes
        McImageSetActiveWhole = 0
        mcImageSetPortion = 1
        McImageSetActiveRegion = 1
        McImageSetActiveCrossSection = 2
        McImageSetActiveSurface = 3
    End Enum
End Namespace
