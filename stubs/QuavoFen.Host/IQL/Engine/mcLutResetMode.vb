' Stand-in for the host's lookup-table reset modes.
Namespace QuavoFen.IQL.Engine
    Public Enum mcLutResetMode
        mcLutResetSegments = 0
        mcLutResetMode_Image = 1
        mcLutResetModeLinearBoth = 0
    End Enum
End Namespace
