' Stand-in for the host's mcFillPattern enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcFillPattern
        MC_FILL_PATTERN_NONE = 0
        McFillPat_NONE = 1
        mcFPSolid = 2
        mcFillPatternNone = 3
        mcFillPatternSolid = 4
    End Enum
End Namespace
