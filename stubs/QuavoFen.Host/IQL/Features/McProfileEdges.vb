' Stand-in for the engine's edge finder along line profiles: the edges of each profile are the
' samples where the grey level changes most (the absolute difference of neighbouring samples,
' smoothed over MatchLength samples), at least ThresholdForEdge (in percent of the largest change,
' or in grey levels with the absolute-threshold option 16), at most MaxEdgesPerProfile, strongest first.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McProfileEdges
        Implements IMcProfileEdges

        Private ReadOnly _profiles As McLineProfiles
        Private ReadOnly _weighted As New List(Of Double())
        Private ReadOnly _edges As New List(Of Integer())
        Private ReadOnly _points As New List(Of McPoints)

        Friend Sub New(ByVal profiles As McLineProfiles)
            _profiles = profiles
        End Sub

        Public Property EdgeFindingMethod As mcProfileEdgeFindingMethod
        Public Property MatchLength As Integer = 3
        Public Property MatchHotspot As Double = 50
        Public Property SizeWeighting As Double
        Public Property OptionFlags As mcProfileEdgesOptionFlags
        Public Property ThresholdForEdge As Double = 50
        Public Property MinEdgesPerProfile As Integer = 1
        Public Property MaxEdgesPerProfile As Integer = 1
        Public Property WeightingFlags As mcProfileEdgesWeightingFlags

        Public Sub FindEdges() Implements IMcProfileEdges.FindEdges
            _weighted.Clear() : _edges.Clear() : _points.Clear()
            Dim lines As McLines = _profiles.Lines
            For p As Integer = 0 To lines.Count - 1
                Dim pos As List(Of PointF) = Nothing
                Dim s As Double() = _profiles.Sample(p, pos)
                Dim w(Math.Max(0, s.Length - 1)) As Double
                Dim half As Integer = Math.Max(0, MatchLength \ 2)
                For i As Integer = 1 To s.Length - 1
                    Dim sum As Double = 0, n As Integer = 0
                    For k As Integer = -half To half
                        Dim j As Integer = i + k
                        If j >= 1 AndAlso j < s.Length Then sum += Math.Abs(s(j) - s(j - 1)) : n += 1
                    Next
                    w(i) = If(n = 0, 0, sum / n)
                Next
                Dim max As Double = If(w.Length = 0, 0, w.Max())
                Dim limit As Double = If((CInt(OptionFlags) And 16) <> 0, ThresholdForEdge, max * ThresholdForEdge / 100)
                Dim found As List(Of Integer) = Enumerable.Range(1, Math.Max(0, s.Length - 1)).Where(Function(i) w(i) > 0 AndAlso w(i) >= limit AndAlso (i = w.Length - 1 OrElse w(i) >= w(i + 1)) AndAlso w(i) >= w(i - 1)).OrderByDescending(Function(i) w(i)).Take(Math.Max(1, MaxEdgesPerProfile)).ToList()
                Dim pts As New McPoints With {.Image = lines.Image}
                For Each i As Integer In found
                    pts.SetFeaturePoints(pts.Count, pos(i))
                Next
                _weighted.Add(w)
                _edges.Add(found.ToArray())
                _points.Add(pts)
            Next
        End Sub

        Public ReadOnly Property EdgeCounts(ByVal profile As Integer) As Integer Implements IMcProfileEdges.EdgeCounts
            Get
                Return If(profile < _edges.Count, _edges(profile).Length, 0)
            End Get
        End Property

        Public ReadOnly Property WeightedProfiles(ByVal profile As Integer) As Double() Implements IMcProfileEdges.WeightedProfiles
            Get
                Return _weighted(profile)
            End Get
        End Property

        Public ReadOnly Property EdgeDistances(ByVal profile As Integer) As Integer() Implements IMcProfileEdges.EdgeDistances
            Get
                Return _edges(profile)
            End Get
        End Property

        Public ReadOnly Property EdgesAsMcPoints(ByVal profile As Integer) As McPoints Implements IMcProfileEdges.EdgesAsMcPoints
            Get
                Return If(profile < _points.Count, _points(profile), New McPoints())
            End Get
        End Property
    End Class
End Namespace
