' Stand-in for the display tools' command words (CmdFlags).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum CmdFlags
        aCmSetAllGrObjInArea = &H100000
        aCmSetAllGrObjInArea2 = &H200000
        aCmSetAllGrObjInArea_mcGrObjEx = &H400000
    End Enum
End Namespace
