' Stand-in for the host's mcDisplayWhat enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcDisplayWhat
        mcDispCapture = 0
        mcDisplayNone = 1
        mcDisplayWhatImage = 2
        mcDisplayWhatSF = 3
        mcWhatImageAndOverlays = 4
    End Enum
End Namespace
