' Stand-in for the display's fill colour slots.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcWhichFillColors
        mcFillColorBackground = 0
        mcDisplayFillColorsAround = 1
        mcDisplayFillColorsOutside = 2
    End Enum
End Namespace
