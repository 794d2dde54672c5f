' Stand-in for the host's mcGraphObjFillStyle enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjFillStyle
        cGBS_NO_FILL = 0
        mcFillStyleSolid = 1
        mcGF_Hollow = 2
        mcGraphObjFillPatStripes = 3
        mcGraphObjFillSolid = 4
        mcGraphObjFillStyleBoundaryAndFill = 5
        mcGraphObjFillStyleSolid = 6
        mcGraphObjFillStyleSolidColor = 7
        mcGraphObjFillStyleTransparent = 8
        mcGraphObjFillStyle_Light = 9
        mcGraphObjFillStyle_None = 10
        mcGraphObjFillStyle_Solid = 11
        mcgofsClear = 12
        mcgofsSemiTransparent = 13
        mcgofsSolid = 14
    End Enum
End Namespace
