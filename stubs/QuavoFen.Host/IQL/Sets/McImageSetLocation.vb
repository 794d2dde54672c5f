' Stand-in for the host's position along one dimension of an image set.
Namespace QuavoFen.IQL.Sets
    Public Class McImageSetLocation
        Public Property Dimension As mcImageSetDimensions
        Public Property Location As Integer

        Public Sub New(ByVal dimension As mcImageSetDimensions, ByVal location As Integer)
            Me.Dimension = dimension
            Me.Location = location
        End Sub
    End Class
End Namespace
