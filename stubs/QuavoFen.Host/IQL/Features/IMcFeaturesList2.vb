' Stand-in for the engine's feature list interface: its features saved as bytes.
Namespace QuavoFen.IQL.Features
    Public Interface IMcFeaturesList2
        Function SaveList(ByRef data As Object) As Integer
    End Interface
End Namespace
