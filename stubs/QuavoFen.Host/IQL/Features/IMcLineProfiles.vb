' Stand-in for the engine's line profiles interface.
Namespace QuavoFen.IQL.Features
    Public Interface IMcLineProfiles
    End Interface
End Namespace
