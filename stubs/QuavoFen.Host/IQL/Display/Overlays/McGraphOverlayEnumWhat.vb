' Stand-in for the display's overlay enumeration filter.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum McGraphOverlayEnumWhat
        mcGraphOverlayEnumWhatGraphObjs = 1
        mcGOEnumFilterTextOrRect = 1
        mcGOEnumFilterSelected = 2
    End Enum
End Namespace
