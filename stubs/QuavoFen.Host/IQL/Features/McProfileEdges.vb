' Stand-in for the engine's edge finder along line profiles: the edges of each profile are the
' places between two samples where the grey level changes most (the step between the means of
' MatchLength / 2 samples on either side), placed between the two samples by a parabola through the steps, at least ThresholdForEdge (in percent of the largest change,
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
                Dim half As Integer = Math.Max(1, MatchLength \ 2)
                For i As Integer = 1 To s.Length - 1
                    ' The step between sample i - 1 and i: the mean of the samples after it less the mean before it.
                    Dim before As Double = 0, nb As Integer = 0, after As Double = 0, na As Integer = 0
                    For k As Integer = 0 To half - 1
                        If i - 1 - k >= 0 Then before += s(i - 1 - k) : nb += 1
                        If i + k < s.Length Then after += s(i + k) : na += 1
                    Next
                    w(i) = Math.Abs(after / na - before / nb)
                Next
                Dim max As Double = If(w.Length = 0, 0, w.Max())
                Dim limit As Double = If((CInt(OptionFlags) And 16) <> 0, ThresholdForEdge, max * ThresholdForEdge / 100)
                Dim found As List(Of Integer) = Enumerable.Range(1, Math.Max(0, s.Length - 1)).Where(Function(i) w(i) > 0 AndAlso w(i) >= limit AndAlso (i = w.Length - 1 OrElse w(i) >= w(i + 1)) AndAlso w(i) >= w(i - 1)).OrderByDescending(Function(i) w(i)).Take(Math.Max(1, MaxEdgesPerProfile)).ToList()
                Dim pts As New McPoints With {.Image = lines.Image}
                For Each i As Integer In found
                    ' The peak between the samples, refined by a parabola through the step and its neighbours.
                    Dim prev As Double = w(i - 1), nxt As Double = If(i + 1 < w.Length, w(i + 1), 0)
                    Dim den As Double = prev - 2 * w(i) + nxt
                    Dim f As Double = 0.5 + If(den = 0, 0, Math.Max(-0.5, Math.Min(0.5, (prev - nxt) / (2 * den))))
                    pts.SetFeaturePoints(pts.Count, New PointF(CSng(pos(i - 1).X + f * (pos(i).X - pos(i - 1).X)), CSng(pos(i - 1).Y + f * (pos(i).Y - pos(i - 1).Y))))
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
