' Stand-in for the engine's feature-container interface.
Namespace QuavoFen.IQL.Features
    Public Interface IMcFeatures
        ReadOnly Property Count As Integer
        Sub CopyFrom(ByVal source As Object)
    End Interface
End Namespace
