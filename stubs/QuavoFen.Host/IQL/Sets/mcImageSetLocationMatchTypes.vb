' Stand-in for the host's mcImageSetLocationMatchTypes: how a location is matched to a source.
Namespace QuavoFen.IQL.Sets
    Public Enum mcImageSetLocationMatchTypes
        Exact
    End Enum
End Namespace
