' Stand-in for the engine's lookup table reset modes.
Namespace QuavoFen.IQL.Engine
    Public Enum McLutResetMode
        mcLutResetModeLinearBoth = 0
    End Enum
End Namespace
