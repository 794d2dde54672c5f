' Stand-in for the host's mcProfileEdgeFindingMethod enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcProfileEdgeFindingMethod
        mcProfileEdgeFindingMethodFirstDownwardEdge = 0
        mcProfileEdgeFindingMethodFirstUpwardEdge = 1
    End Enum
End Namespace
