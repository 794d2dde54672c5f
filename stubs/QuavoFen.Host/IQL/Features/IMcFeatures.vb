' Stand-in for the engine's feature-container interface.
Namespace QuavoFen.IQL.Features
    Public Interface IMcFeatures
        ReadOnly Property Count As Integer
        Sub CopyFrom(ByVal source As Object)
        Function AccessMaskedImageData() As QuavoFen.IQL.Engine.McRegionAccess
        Function DisplayedObjects(Optional ByVal index As Integer = -1, Optional ByVal overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay = Nothing, Optional ByVal reserved As Object = Nothing, Optional ByVal flags As Integer = 0) As McDisplayedObjects
        Sub Move(ByVal dx As Single, ByVal dy As Single)
    End Interface
End Namespace
