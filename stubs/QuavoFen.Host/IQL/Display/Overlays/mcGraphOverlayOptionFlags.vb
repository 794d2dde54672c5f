' Stand-in for the host overlay's option flags.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphOverlayOptionFlags
        mcGraphOverlayOptionNone = 0
        mcGraphOverlayOptionMouseDragMap = &H3
        mcGraphOverlayOptionMouseDragAllow = &H1
        mcGROFAllowOverlapping = 1
        mcGROFDisableNotifyExtentsChanged = 2
    End Enum
End Namespace
