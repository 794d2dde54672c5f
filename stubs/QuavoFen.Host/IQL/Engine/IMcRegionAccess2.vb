' Stand-in for the engine's extended region access.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcRegionAccess2
        Inherits IMcRegionAccess
    End Interface
End Namespace
