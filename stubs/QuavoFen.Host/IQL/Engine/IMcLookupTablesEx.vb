' Stand-in for the engine's extended lookup-table interface: the display tint (an OLE colour, -1 for none).
Namespace QuavoFen.IQL.Engine
    Public Interface IMcLookupTablesEx
        Property DisplayTint As Integer
    End Interface
End Namespace
