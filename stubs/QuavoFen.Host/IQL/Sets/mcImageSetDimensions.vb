' Stand-in for the host's mcImageSetDimensions: the dimensions of an image set.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetDimensions
        Channel
        ZPosition
        Time
        Site
    End Enum
End Namespace
