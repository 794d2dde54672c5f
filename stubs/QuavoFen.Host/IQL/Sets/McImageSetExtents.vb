' Stand-in for the host's extents of an image added to a set: its length along each dimension.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetExtents
        Inherits Dictionary(Of mcImageSetDimensions, Integer)
    End Class
End Namespace
