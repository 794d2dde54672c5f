' Stand-in for the engine's modes of vectorizing thinned lines.
Namespace QuavoFen.IQL.Filters.Volume
    Public Enum mcVectorize3DMode
        mcv3dmDefault = 0
        mcv3dmLines = 1
    End Enum
End Namespace
