' Stand-in for the display's coordinate mapping modes.
Namespace QuavoFen.IQL.Display.Viewer
    Public Enum mcViewZoomMappingMode
        mcViewZoomMappingDefault = 0
    End Enum
End Namespace
