' Stand-in for the engine's position along one dimension of an image set.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocation
        Public Property Dimension As mcImageSetDimensions
        Public Property Location As Integer
    End Class
End Namespace
