' Stand-in for the host's mcRegionBorders enumeration (the values its callers name).
Namespace QuavoFen.IQL.Features
    Public Enum mcRegionBorders
        None = 0
        mcBorderNone = 0
        mcBorderLeft = 1
        mcBorderTop = 2
        mcBorderRight = 4
        mcBorderBottom = 8
        mcBorderAll = 15
    End Enum
End Namespace
