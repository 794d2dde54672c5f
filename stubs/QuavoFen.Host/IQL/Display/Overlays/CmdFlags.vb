' Stand-in for the display tools' command words (CmdFlags).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum CmdFlags
        aCmSetAllGrObjInArea = &H10000
        aCmSetAllGrObjInArea2 = &H20000
        aCmSetAllGrObjInArea_mcGrObjEx = &H30000
    End Enum
End Namespace
