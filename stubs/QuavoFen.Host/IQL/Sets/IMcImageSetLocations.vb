' Stand-in for the host's interface of a location vector of an image set.
Namespace QuavoFen.IQL.Sets
    Public Interface IMcImageSetLocations
        Inherits IEnumerable
    End Interface
End Namespace
