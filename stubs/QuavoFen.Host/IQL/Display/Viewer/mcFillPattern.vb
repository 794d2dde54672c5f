' Stand-in for the display's mcFillPattern: how the view fills the background around the image (the names its
' callers use; the none and solid names share their values).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcFillPattern
        MC_FILL_PATTERN_NONE = 0
        McFillPat_NONE = 0
        mcFillPatternNone = 0
        mcFPSolid = 1
        mcFillPatternSolid = 1
    End Enum
End Namespace
