' Stand-in for the display's overlay options.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum McGraphOverlayOptionFlags
        mcGROFAllowOverlapping = 1
        mcGROFDisableNotifyExtentsChanged = 2
    End Enum
End Namespace
