' Stand-in for the engine's tile orders (row by row from the top left).
Namespace QuavoFen.IQL.Align
    Public Enum mcTilingOrder
        mcTilingFixed = 0
        mcTilingOrder_NW = 1
    End Enum
End Namespace
