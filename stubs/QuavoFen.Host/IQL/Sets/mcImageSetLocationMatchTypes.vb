' Stand-in for the host's mcImageSetLocationMatchTypes: how a location is matched to a source.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetLocationMatchTypes
        Exact
        mcImageSetLocationMatchTypeDefault = 0
    End Enum
End Namespace
