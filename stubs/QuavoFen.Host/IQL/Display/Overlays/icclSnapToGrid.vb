' Stand-in for the display's icclSnapToGrid: whether an overlay's tools put points on pixel centres.
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum icclSnapToGrid
        icclSnapToGridOff = 0
        icclSnapToGridOn = 1
    End Enum
End Namespace
