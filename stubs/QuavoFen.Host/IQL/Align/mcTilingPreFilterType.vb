' Stand-in for the engine's tiling prefilters.
Namespace QuavoFen.IQL.Align
    Public Enum mcTilingPreFilterType
        mcTilingPreFilterNone = 0
        mcTilingPreFilterSobel = 1
        mcTilingPreFilterLaplace3x3 = 2
        mcTilingPreFilterLaplace5x5 = 3
        mcTilingPreFilterVariance3x3 = 4
        mcTilingPreFilterVariance5x5 = 5
        mcTilingPreFilterApodization = 6
        mcTilingPreFilterType_HighPass = 7
        mctpfYPeriodicity = 8
        tilePrefilterAuto = 9
    End Enum
End Namespace
