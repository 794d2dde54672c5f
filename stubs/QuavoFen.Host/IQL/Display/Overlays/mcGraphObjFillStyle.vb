' Stand-in for the host overlay's fill styles.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjFillStyle
        mcGraphObjFillStyleTransparent = 0
        mcGraphObjFillStyleSolid = 1
        mcGraphObjFillSolid = 1
        mcFillStyleNone = 0
        mcFillStyleSolid = 1
        mcGraphObjFillPatStripes = 2
    End Enum
End Namespace
