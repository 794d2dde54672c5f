' Stand-in for the engine's lookup tables of an image (one a channel group; one here).
Namespace QuavoFen.IQL.Engine
    Public Class IMcLookupTables2
        Inherits List(Of McLookupTable)
    End Class
End Namespace
