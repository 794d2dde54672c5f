' Stand-in for the engine's point-features interface.
Namespace QuavoFen.IQL.Features
    Public Interface IMcPoints
        Function GetFeaturePoints(ByVal index As Integer, ByRef points As Object) As Integer
    End Interface
End Namespace
