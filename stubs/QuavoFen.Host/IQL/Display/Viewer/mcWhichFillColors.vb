' Stand-in for the display's fill colour slots (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcWhichFillColors
        mcFillColorBackground = 0
        FC_PRIMARY = 0
        mcFCBackColor = 0
        MC_OVERLAYVIEW_NORMAL_BACKGROUND = 0
        mcDisplayFillColorsAround = 1
        mcDisplayFillColorsOutside = 2
        mcColorsFill = 3
        mcFillColorBorder = 4
        mcFillColorForeground = 5
    End Enum
End Namespace
