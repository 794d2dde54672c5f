' Stand-in for the engine's ways of joining overlapping tiles.
Namespace QuavoFen.IQL.Align
    Public Enum mcTileStitchingMethod
        mcTileStitchingInterpolNone = 0
        mcTileStitchingInterpolLinearBlend = 1
        mcTileStitchingInterpolblendWithMask = 2
        mctsmMaximum = 3
    End Enum
End Namespace
