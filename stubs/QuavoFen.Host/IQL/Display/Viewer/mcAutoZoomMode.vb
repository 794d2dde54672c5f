' Stand-in for the display's auto zoom modes.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcAutoZoomMode
        mcAutoZoomModeNone = 0
        mcAutoZoomModeFit = 1
        mcAutoZoomModeVeryFit = 2
        mcAutoZoomModeFitDoNotResize = 4
    End Enum
End Namespace
