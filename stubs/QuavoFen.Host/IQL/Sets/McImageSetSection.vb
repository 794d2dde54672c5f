' Stand-in for the host's section of a region along one dimension: start, extent (-1 all) or a list.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetSection
        Public Property Location As Integer
        Public Property Extent As Integer = -1
        Public Property Discontinuous As Object
    End Class
End Namespace
