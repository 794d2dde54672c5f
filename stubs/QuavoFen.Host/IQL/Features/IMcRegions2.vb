' Stand-in for the engine's region features interface: the overlay that shows them on the views given.
Namespace QuavoFen.IQL.Features
    Public Interface IMcRegions2
        ReadOnly Property AutoDisplayOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
    End Interface
End Namespace
