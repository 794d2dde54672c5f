' Stand-in for the host's mcWhichFillColors enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcWhichFillColors
        FC_PRIMARY = 0
        MC_OVERLAYVIEW_NORMAL_BACKGROUND = 1
        mcColorsFill = 2
        mcDisplayFillColorsAround = 3
        mcDisplayFillColorsOutside = 4
        mcFCBackColor = 5
        mcFillColorBackGround = 6
        mcFillColorBorder = 7
        mcFillColorForeground = 8
    End Enum
End Namespace
