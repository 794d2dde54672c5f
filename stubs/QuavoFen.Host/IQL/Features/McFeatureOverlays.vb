' Stand-in for the engine's list of the overlays a feature container shows on.
Namespace QuavoFen.IQL.Features
    ''' <summary>The overlays a feature container shows on, and its master overlay.</summary>
    Public Class McFeatureOverlays
        Inherits List(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay)

        Public Shadows Sub Add(ByVal overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay)
            If Not Contains(overlay) Then MyBase.Add(overlay)
        End Sub

        Public Property MasterGraphOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
    End Class
End Namespace
