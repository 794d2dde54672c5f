' Stand-in for the display's property identifiers, raised by McView.PropertyChanged.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewPropertyDispID
        mcViewPropImageToDisplay = 1
        mcViewPropFrameToDisplay = 2
        mcViewPropZoom = 3
        mcViewPropPan = 4
        McView_IMAGETODISPLAY = 5
        McView_SCROLL = 6
        McView_ZOOMMAGNIFICATION = 7
        VIEW_PROP_SEQUENCE_ACTIVE_FRAME_TIME = 8
        VIEW_PROP_SEQUENCE_FRAME_RANGE = 9
        mcViewPropertyDispIDFrameToDisplay = 2
        mcViewPropertyDispIDSequenceFrameTo = 11
        mcViewPropertyImage = 1
        mcViewPropertyMagnification = 3
        mcviewProps_AutoZoomMode = 14
        mcviewProps_FrameToDisplay = 15
        mcviewProps_MagnificationValue = 16
        mcViewDispIDAutoZoomMode = 11
        mcViewDispIDMagnification = 12
        mcViewDispIDPan = 13
        mcViewDispIDScroll = 14
    End Enum
End Namespace
