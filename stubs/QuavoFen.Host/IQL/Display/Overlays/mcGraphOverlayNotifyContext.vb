' Stand-in for the host overlay's notification context flags.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphOverlayNotifyContext
        mcGraphOverlayNotifyNone = 0
        mcGraphOverlayNotifyPropertiesHide = 1
    End Enum
End Namespace
