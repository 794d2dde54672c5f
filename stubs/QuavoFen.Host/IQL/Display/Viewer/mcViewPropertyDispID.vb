' Stand-in for the display's property identifiers, raised by McView.PropertyChanged.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewPropertyDispID
        mcViewPropImageToDisplay = 1
        mcViewPropFrameToDisplay = 2
        mcViewPropZoom = 3
        mcViewPropPan = 4
        mcViewDispIDAutoZoomMode = 11
        mcViewDispIDMagnification = 12
        mcViewDispIDPan = 13
        mcViewDispIDScroll = 14
    End Enum
End Namespace
