' Stand-in for the engine's lookup tables of an image, by channel group (one here).
Namespace QuavoFen.IQL.Engine
    Public Interface IMcLookupTables2
        Default ReadOnly Property Item(ByVal index As Integer) As McLookupTable
    End Interface
End Namespace
