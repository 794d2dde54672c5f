' Stand-in for the display's fill styles of graphic objects.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphObjFillStyle
        mcFillStyleNone = 0
        cGBS_NO_FILL = 0
        mcFillTransparent = 0
        mcGraphObjFillStyleTransparent = 0
        mcGraphObjFillStyleSolidColor = 1
        mcGraphObjFillStyleBoundaryAndFill = 2
        mcFillMaskObjectDisp = 4
    End Enum
End Namespace
