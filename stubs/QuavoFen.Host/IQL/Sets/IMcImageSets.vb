' Stand-in for the host's interface of a collection of image sets.
Namespace QuavoFen.IQL.Sets
    Public Interface IMcImageSets
        ReadOnly Property Count As Integer
    End Interface
End Namespace
