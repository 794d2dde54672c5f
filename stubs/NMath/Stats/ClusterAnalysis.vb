' Stand-in for NMath's hierarchical cluster analysis: agglomerative clustering of the rows of a
' matrix by a distance and a linkage function; CutTree gives a number of clusters.
Imports CenterSpace.NMath.Core

Namespace CenterSpace.NMath.Stats
    Public Class ClusterAnalysis
        Public Property DistanceFunction As Distance.[Function] = Distance.EuclideanFunction
        Public Property LinkageFunction As Linkage.[Function] = Linkage.SingleFunction

        Private _n As Integer
        ' The merges in order: the two cluster ids joined (ids below _n are rows; merge m makes id _n + m).
        Private ReadOnly _merges As New List(Of Tuple(Of Integer, Integer))

        Public Sub Update(ByVal data As DoubleMatrix)
            _n = data.Rows
            _merges.Clear()
            Dim rows As List(Of Double()) = Enumerable.Range(0, _n).Select(Function(r) data.Row(r)).ToList()
            Dim active As New Dictionary(Of Integer, Integer) ' cluster id -> size
            Dim dist As New Dictionary(Of Tuple(Of Integer, Integer), Double)
            For i As Integer = 0 To _n - 1
                active(i) = 1
                For j As Integer = i + 1 To _n - 1
                    dist(Tuple.Create(i, j)) = DistanceFunction(rows(i), rows(j))
                Next
            Next
            Dim d As Func(Of Integer, Integer, Double) = Function(a, b) dist(Tuple.Create(Math.Min(a, b), Math.Max(a, b)))
            Dim nextId As Integer = _n
            While active.Count > 1
                Dim bi As Integer = -1, bj As Integer = -1, best As Double = Double.MaxValue
                Dim ids As List(Of Integer) = active.Keys.OrderBy(Function(x) x).ToList()
                For a As Integer = 0 To ids.Count - 1
                    For b As Integer = a + 1 To ids.Count - 1
                        Dim v As Double = d(ids(a), ids(b))
                        If v < best Then best = v : bi = ids(a) : bj = ids(b)
                    Next
                Next
                For Each k As Integer In ids
                    If k = bi OrElse k = bj Then Continue For
                    dist(Tuple.Create(k, nextId)) = LinkageFunction(d(k, bi), d(k, bj), best, active(bi), active(bj), active(k))
                Next
                active(nextId) = active(bi) + active(bj)
                active.Remove(bi)
                active.Remove(bj)
                _merges.Add(Tuple.Create(bi, bj))
                nextId += 1
            End While
        End Sub

        ''' <summary>The clusters left when the last k - 1 merges are undone, numbered by their first row.</summary>
        Public Function CutTree(ByVal k As Integer) As ClusterSet
            Dim owner(_n - 1) As Integer
            For i As Integer = 0 To _n - 1
                owner(i) = i
            Next
            Dim members As New Dictionary(Of Integer, List(Of Integer))
            For i As Integer = 0 To _n - 1
                members(i) = New List(Of Integer) From {i}
            Next
            For m As Integer = 0 To _merges.Count - Math.Max(1, k)
                Dim a As List(Of Integer) = members(_merges(m).Item1), b As List(Of Integer) = members(_merges(m).Item2)
                members.Remove(_merges(m).Item1)
                members.Remove(_merges(m).Item2)
                members(_n + m) = a.Concat(b).ToList()
            Next
            Return New ClusterSet(members.Values.Select(Function(l) l.OrderBy(Function(x) x).ToArray()).OrderBy(Function(c) c(0)).ToList())
        End Function
    End Class
End Namespace
