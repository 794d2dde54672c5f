' Stand-in for the engine's lookup-table interface with black and white levels.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcLookupTable2
        Property WhiteLevel As Double
        Property BlackLevel As Double
    End Interface
End Namespace
