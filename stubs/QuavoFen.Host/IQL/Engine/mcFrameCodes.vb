' Stand-in for special frame indices.
Namespace QuavoFen.IQL.Engine
    Public Enum mcFrameCodes
        cActive = -1
    End Enum
End Namespace
