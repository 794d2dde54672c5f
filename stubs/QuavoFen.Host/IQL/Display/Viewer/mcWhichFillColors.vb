' Stand-in for the display's fill colours.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcWhichFillColors
        mcFillColorBackGround = 0
        mcFillColorForeGround = 1
        FC_PRIMARY = 0
        mcFCBackColor = 0
        MC_OVERLAYVIEW_NORMAL_BACKGROUND = 0
        mcDisplayFillColorsAround = 1
        mcDisplayFillColorsOutside = 2
        mcColorsFill = 3
        mcFillColorBorder = 4
    End Enum
End Namespace
