' Stand-in for the host's mcGraphOverlayEnumWhat enumeration (the values its callers name): what
' an enumeration of an overlay gives (with the selected filter, only the selected objects).
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphOverlayEnumWhat
        mcGraphOverlayEnumWhatGraphObjs = 0
        mcGraphOverlayEnumWhatObjs = 1
        mcGraphOverlayEnumWhat_ShapeName = 2
        mcGOEnumFilterTextOrRect = 8
        mcGOEnumFilterSelected = 16
    End Enum
End Namespace
