' Stand-in for the engine's images interface: an open image by name.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcImages
        Function Item(ByVal key As Object) As McImage
    End Interface
End Namespace
