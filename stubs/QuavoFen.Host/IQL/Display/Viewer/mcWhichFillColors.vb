' Stand-in for the display's fill colours.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcWhichFillColors
        mcFillColorBackGround = 0
        mcFillColorForeGround = 1
    End Enum
End Namespace
