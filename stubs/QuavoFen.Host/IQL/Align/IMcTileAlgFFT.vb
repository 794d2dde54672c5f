' Stand-in for the engine's correlation settings of a tiling.
Namespace QuavoFen.IQL.Align
    Public Interface IMcTileAlgFFT
        Property CorrelationMethod As mcCorrelationFFTMethod
        Property OverlapX As Single
        Property OverlapY As Single
        Property Prefilter As mcTilingPreFilterType
    End Interface
End Namespace
