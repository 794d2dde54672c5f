' Stand-in for the engine's tiling results interface.
Namespace QuavoFen.IQL.Align
    Public Interface IMcTiling
        Function GetTilingShiftsAndRanks() As Object
        Function GetTileOrder() As Long()
    End Interface
End Namespace
