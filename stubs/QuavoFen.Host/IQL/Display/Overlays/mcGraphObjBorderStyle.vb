' Stand-in for the host overlay's border styles.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjBorderStyle
        mcBorderStyleNone = 0
        mcGraphObjBorderSolid = 1
    End Enum
End Namespace
