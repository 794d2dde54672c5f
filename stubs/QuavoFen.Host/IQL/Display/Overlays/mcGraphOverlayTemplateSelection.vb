' Stand-in for the host's mcGraphOverlayTemplateSelection enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    Public Enum mcGraphOverlayTemplateSelection
        mcGraphOverlayTemplateSelection_SelectByID = 0
    End Enum
End Namespace
