' Stand-in for the display's overlay options interface.
Namespace QuavoFen.IQL.Display.Overlays
    Public Interface IMcGraphOverlayEx
        Property OptionFlags(ByVal mask As McGraphOverlayOptionFlags) As McGraphOverlayOptionFlags
    End Interface
End Namespace
