' Stand-in for the engine's edge finder along line profiles: the edges found on each profile.
Namespace QuavoFen.IQL.Features
    Public Class McProfileEdges
    End Class
End Namespace
