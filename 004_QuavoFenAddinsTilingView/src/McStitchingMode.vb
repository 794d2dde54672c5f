''' <summary>
''' What happens while a tile is dragged: nothing, snapping to the nearest tile edge, or pattern
''' matching against the overlapping tile.
''' </summary>
Public Enum McStitchingMode
    mcstNone
    mcstSnapToEdge
    mcstPatternMatching
End Enum
