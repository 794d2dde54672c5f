' Stand-in for NMath's cluster set: the clusters of a cut tree.
Namespace CenterSpace.NMath.Stats
    ''' <summary>The clusters of a cut: the row indices of each.</summary>
    Public Class ClusterSet
        Private ReadOnly _clusters As List(Of Integer())

        Friend Sub New(ByVal clusters As List(Of Integer()))
            _clusters = clusters
        End Sub

        Public ReadOnly Property NumberOfClusters As Integer
            Get
                Return _clusters.Count
            End Get
        End Property

        Public ReadOnly Property Cluster(ByVal index As Integer) As Integer()
            Get
                Return _clusters(index)
            End Get
        End Property
    End Class
End Namespace
