' Stand-in for the host's kinds of what a display shows.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcDisplayWhat
        mcDispImage = 0
        mcDispCapture = 1
        mcDisplayNone = 2
        mcDisplayWhatImage = 3
        mcDisplayWhatSF = 4
        mcWhatImageAndOverlays = 5
    End Enum
End Namespace
