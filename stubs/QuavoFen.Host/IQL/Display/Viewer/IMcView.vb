' Stand-in for the viewer's interface: zoom, pan, scroll and the display.
Namespace QuavoFen.IQL.Display.Viewer
    Public Interface IMcView
        Property Magnification As Double
        Property Pan As Integer
        Property Scroll As Integer
        ReadOnly Property Display As McDisplay
    End Interface
End Namespace
