' Stand-in for the host's mcGraphOverlayTemplates enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphOverlayTemplates
        None = 0
    End Enum
End Namespace
