' Stand-in for the host engine's lookup-table reset modes.
Namespace QuavoFen.IQL.Engine
    Public Enum mcLutResetMode
        mcLutResetAllLuts = 4
        mcLutResetSegments = 0
        mcLutResetMode_Image = 1
        mcLutResetMinMax = 2
        mclutUpdateEveryImage = 3
        mcLutResetModeLinearBoth = 0
        mc_ResetLutToMode = 5
        mc_ResetLutBlackWhite = 2
        mc_ResetLutToZoomSettings = 6
    End Enum
End Namespace
