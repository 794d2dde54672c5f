' Stand-in for the engine's location in an image set: a position along each dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocations
        Inherits List(Of McImageSetLocation)
    End Class
End Namespace
