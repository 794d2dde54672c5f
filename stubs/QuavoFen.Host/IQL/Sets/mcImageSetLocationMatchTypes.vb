' Stand-in for the engine's image set location matching.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetLocationMatchTypes
        mcImageSetLocationMatchTypeDefault = 0
    End Enum
End Namespace
