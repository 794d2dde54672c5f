' Stand-in for the host engine's ways of resetting a display table.
Namespace QuavoFen.IQL.Engine
    Public Enum mcLutResetMode
        mcLutResetMinMax = 0
        mclutUpdateEveryImage = 1
    End Enum
End Namespace
