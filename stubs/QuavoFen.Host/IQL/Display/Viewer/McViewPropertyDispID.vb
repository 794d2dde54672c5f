' Stand-in for the display's view property ids (reported by PropertyChanged).
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum McViewPropertyDispID
        mcViewDispIDAutoZoomMode = 1
        mcViewDispIDMagnification = 2
        mcViewDispIDPan = 3
        mcViewDispIDScroll = 4
    End Enum
End Namespace
