' Stand-in for the engine's stream tag ids (TIFF tag numbers the code passes).
Namespace QuavoFen.IQL.IO
    Public Enum mcctSTREAMTAGS
        mcctNone = 0
    End Enum
End Namespace
