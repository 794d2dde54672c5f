' Stand-in for the host's mcViewPropertyDispID enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewPropertyDispID
        McView_IMAGETODISPLAY = 0
        McView_SCROLL = 1
        McView_ZOOMMAGNIFICATION = 2
        VIEW_PROP_SEQUENCE_ACTIVE_FRAME_TIME = 3
        VIEW_PROP_SEQUENCE_FRAME_RANGE = 4
        mcViewPropFrameToDisplay = 5
        mcViewPropImageToDisplay = 6
        mcViewPropertyDispIDFrameToDisplay = 7
        mcViewPropertyDispIDSequenceFrameTo = 8
        mcViewPropertyImage = 9
        mcViewPropertyMagnification = 10
        mcviewProps_AutoZoomMode = 11
        mcviewProps_FrameToDisplay = 12
        mcviewProps_MagnificationValue = 13
    End Enum
End Namespace
