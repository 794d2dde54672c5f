' Stand-in for the engine's edge-finder interface: find the edges, then read them per profile.
Namespace QuavoFen.IQL.Features
    Public Interface IMcProfileEdges
        Sub FindEdges()
        ReadOnly Property EdgeCounts(ByVal profile As Integer) As Integer
        ReadOnly Property WeightedProfiles(ByVal profile As Integer) As Double()
        ReadOnly Property EdgeDistances(ByVal profile As Integer) As Integer()
        ReadOnly Property EdgesAsMcPoints(ByVal profile As Integer) As McPoints
    End Interface
End Namespace
