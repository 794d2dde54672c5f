' Stand-in for the display's automatic zoom modes.
Namespace QuavoFen.IQL.Display.Viewer
    <Flags>
    Public Enum mcAutoZoomMode
        mcAutoZoomDisabled = 0
        mcAutoZoomEnabled = 1
        mcAutoZoomFill = 2
        mcAutoZoomModeNone = 0
        mcAutoZoomModeFit = 1
        mcAutoZoomModeVeryFit = 2
        mcAutoZoomModeFitDoNotResize = 4
        mcAutoZoomAll = 1
        ZoomAndAlign = 8
        ToCurrentBounds = 16
        mcAutoZoomModeNoScaleUpFit = 32
        mcAutoZoomModeDontScaleActiveImageToFit = 64
        mcAutoZoomModeMask = 3
        mcAutoZoomModeFill = 2
        mcAutoZoomModeSquare = 128
    End Enum
End Namespace
