' Stand-in for the host's mcGraphOverlayEnumWhat enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphOverlayEnumWhat
        mcGraphOverlayEnumWhatGraphObjs = 0
        mcGraphOverlayEnumWhatObjs = 1
        mcGraphOverlayEnumWhat_ShapeName = 2
    End Enum
End Namespace
