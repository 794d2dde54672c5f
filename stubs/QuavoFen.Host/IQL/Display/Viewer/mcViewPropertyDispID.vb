' Stand-in for the display's property identifiers, raised by McView.PropertyChanged: each property of the
' viewer has one id under all its names (as in dispid and ViewProperties), and no two properties share one.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewPropertyDispID
        mcViewPropImageToDisplay = 6511
        mcViewPropFrameToDisplay = 6513
        mcViewPropZoom = 12
        mcViewPropPan = 13
        McView_IMAGETODISPLAY = 6511
        McView_SCROLL = 14
        McView_ZOOMMAGNIFICATION = 12
        VIEW_PROP_SEQUENCE_ACTIVE_FRAME_TIME = 8
        VIEW_PROP_SEQUENCE_FRAME_RANGE = 9
        mcViewPropertyDispIDFrameToDisplay = 6513
        mcViewPropertyDispIDSequenceFrameTo = 11
        mcViewPropertyImage = 6511
        mcViewPropertyMagnification = 12
        mcviewProps_AutoZoomMode = 10
        mcviewProps_FrameToDisplay = 6513
        mcviewProps_MagnificationValue = 12
        mcViewDispIDAutoZoomMode = 10
        mcViewDispIDMagnification = 12
        mcViewDispIDPan = 13
        mcViewDispIDScroll = 14
    End Enum
End Namespace
