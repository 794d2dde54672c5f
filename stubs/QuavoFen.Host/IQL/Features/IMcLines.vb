' Stand-in for the engine's line-features interface.
Namespace QuavoFen.IQL.Features
    Public Interface IMcLines
        Sub SetFeaturePoints(ByVal index As Integer, ByVal points As Object)
    End Interface
End Namespace
