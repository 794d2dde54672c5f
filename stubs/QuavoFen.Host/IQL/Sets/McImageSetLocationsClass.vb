' Stand-in for the host's creatable location vector.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocationsClass
        Inherits McImageSetLocations
    End Class
End Namespace
