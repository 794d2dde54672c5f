' Stand-in for the host's list of the sources of an image set.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSources
        Inherits List(Of McImageSetSource)
    End Class
End Namespace
