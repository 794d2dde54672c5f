' Stand-in for the host engine's lookup-table reset modes.
Namespace QuavoFen.IQL.Engine
    Public Enum mcLutResetMode
        mcLutResetAllLuts = 4
        mcLutResetSegments = 0
        mcLutResetMode_Image = 1
        mcLutResetMinMax = 2
        mclutUpdateEveryImage = 3
        mcLutResetModeLinearBoth = 0
    End Enum
End Namespace
