' Stand-in for the engine's correlation settings object.
Namespace QuavoFen.IQL.Align
    Public Class McTileAlgFFT
        Implements IMcTileAlgFFT
        Public Property CorrelationMethod As mcCorrelationFFTMethod = mcCorrelationFFTMethod.mcFFTPhase Implements IMcTileAlgFFT.CorrelationMethod
        Public Property OverlapX As Single = 50 Implements IMcTileAlgFFT.OverlapX
        Public Property OverlapY As Single = 50 Implements IMcTileAlgFFT.OverlapY
        Public Property Prefilter As mcTilingPreFilterType Implements IMcTileAlgFFT.Prefilter
    End Class
End Namespace
