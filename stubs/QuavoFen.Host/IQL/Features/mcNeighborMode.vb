' Stand-in for the host's mcNeighborMode enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcNeighborMode
        mcNeighbor8 = 0
    End Enum
End Namespace
