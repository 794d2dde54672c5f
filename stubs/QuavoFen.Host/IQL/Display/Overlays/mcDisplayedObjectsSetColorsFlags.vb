' Stand-in for the host's mcDisplayedObjectsSetColorsFlags enumeration (the values its callers name).
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcDisplayedObjectsSetColorsFlags
        mcdobsFill = 1
        mcdobsLabels = 2
        mcdobsLines = 4
    End Enum
End Namespace
