' Stand-in for the smoothing of a resize.
Namespace QuavoFen.IQL.Engine
    Public Enum mcSmoothing
        mc_Smooth_None = 0
        mc_Smooth_Default = 1
    End Enum
End Namespace
