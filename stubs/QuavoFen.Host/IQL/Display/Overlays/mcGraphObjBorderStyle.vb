' Stand-in for the host's mcGraphObjBorderStyle enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjBorderStyle
        mcBorderStyleNone = 0
        mcGraphObjBorderSolid = 1
        mcGraphObjBorderStyleSelected = 2
        mcGraphObjBorderStyle_Dash = 3
        mcgobsDashed = 4
        mcgobsSolid = 5
    End Enum
End Namespace
