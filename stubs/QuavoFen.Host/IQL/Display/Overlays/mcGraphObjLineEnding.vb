' Stand-in for the display's line end shapes.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjLineEnding
        mcGraphObjLineEndingNone = 0
        mcGraphObjLineEndingArrow = 1
        mcGraphObjLineEndingOpenArrow = 2
    End Enum
End Namespace
