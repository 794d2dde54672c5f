' Stand-in for the host's graphic object fill styles.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjFillStyle
        mcGraphObjFillNone = 0
        mcGraphObjFillSolid = 1
        mcGraphObjFillStyleSolid = 1
    End Enum
End Namespace
