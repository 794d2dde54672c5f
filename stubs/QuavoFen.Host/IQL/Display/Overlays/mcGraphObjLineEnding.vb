' Stand-in for the host's mcGraphObjLineEnding enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphObjLineEnding
        mcGraphObjLineEndingArrow = 0
        mcGraphObjLineEndingOpenArrow = 1
        mcGraphObjLineEnding_None = 2
        mcgolLargeArrow = 3
        mcgolLargeDualArrows = 4
        mcgolLargeTickMarks = 5
        mcgolNoLineEnding = 6
        mcgolSmallArrow = 7
        mcgolSmallTickMarks = 8
        mcGraphObjLineEndingNone = 0
    End Enum
End Namespace
