' Stand-in for the display's link between a feature container and the graphic objects that show its features.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McDisplayedObjects

    End Class
End Namespace
