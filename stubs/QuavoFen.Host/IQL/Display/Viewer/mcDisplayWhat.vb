' Stand-in for the host's kinds of what a display shows.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcDisplayWhat
        mcDispImage = 0
        mcDispCapture = 1
    End Enum
End Namespace
