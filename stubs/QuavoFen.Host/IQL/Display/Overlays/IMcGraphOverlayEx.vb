' Stand-in for the display's overlay options interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphOverlayEx
        Property OptionFlags(ByVal mask As McGraphOverlayOptionFlags) As McGraphOverlayOptionFlags
        Property SelectedLabelHandling(ByVal mask As mcGraphOverlaySelectedLabelHandling) As mcGraphOverlaySelectedLabelHandling
    End Interface
End Namespace
