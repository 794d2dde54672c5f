' Stand-in for the host overlay's flags of how the label of a selected object is shown.
Namespace QuavoFen.IQL.Display.Overlays
    <Flags>
    Public Enum mcGraphOverlaySelectedLabelHandling
        mcgoslhNone = 0
    End Enum
End Namespace
