' Plane geometry of the stand-in feature containers (areas, lengths, hulls, distances).
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    ''' <summary>Plane geometry of feature points.</summary>
    Friend Module Geometry
        Public Function Area(ByVal pts As List(Of PointF)) As Double
            Dim a As Double = 0
            For i As Integer = 0 To pts.Count - 1
                Dim p As PointF = pts(i), q As PointF = pts((i + 1) Mod pts.Count)
                a += CDbl(p.X) * q.Y - CDbl(q.X) * p.Y
            Next
            Return Math.Abs(a) / 2
        End Function

        Public Function PathLength(ByVal pts As List(Of PointF), ByVal closed As Boolean) As Double
            Dim l As Double = 0
            Dim n As Integer = If(closed, pts.Count, pts.Count - 1)
            For i As Integer = 0 To n - 1
                Dim p As PointF = pts(i), q As PointF = pts((i + 1) Mod pts.Count)
                l += Math.Sqrt((CDbl(q.X) - p.X) ^ 2 + (CDbl(q.Y) - p.Y) ^ 2)
            Next
            Return l
        End Function

        Public Function MaxCaliper(ByVal pts As List(Of PointF)) As Double
            Dim m As Double = 0
            For i As Integer = 0 To pts.Count - 1
                For j As Integer = i + 1 To pts.Count - 1
                    m = Math.Max(m, Math.Sqrt((CDbl(pts(j).X) - pts(i).X) ^ 2 + (CDbl(pts(j).Y) - pts(i).Y) ^ 2))
                Next
            Next
            Return m
        End Function

        ''' <summary>The convex hull (monotone chain), counter-clockwise.</summary>
        Public Function ConvexHull(ByVal pts As List(Of PointF)) As List(Of PointF)
            Dim p As List(Of PointF) = pts.Distinct().OrderBy(Function(a) a.X).ThenBy(Function(a) a.Y).ToList()
            If p.Count < 3 Then Return p
            Dim cross As Func(Of PointF, PointF, PointF, Double) = Function(o, a, b) (CDbl(a.X) - o.X) * (CDbl(b.Y) - o.Y) - (CDbl(a.Y) - o.Y) * (CDbl(b.X) - o.X)
            Dim h As New List(Of PointF)
            For Each pt As PointF In p
                While h.Count >= 2 AndAlso cross(h(h.Count - 2), h(h.Count - 1), pt) <= 0
                    h.RemoveAt(h.Count - 1)
                End While
                h.Add(pt)
            Next
            Dim lower As Integer = h.Count + 1
            For i As Integer = p.Count - 2 To 0 Step -1
                While h.Count >= lower AndAlso cross(h(h.Count - 2), h(h.Count - 1), p(i)) <= 0
                    h.RemoveAt(h.Count - 1)
                End While
                h.Add(p(i))
            Next
            h.RemoveAt(h.Count - 1)
            Return h
        End Function

        Public Function DistanceToFeature(ByVal pts As List(Of PointF), ByVal pt As PointF, ByVal closed As Boolean) As Double
            If pts.Count = 0 Then Return Double.MaxValue
            If closed AndAlso Inside(pts, pt) Then Return 0
            Dim best As Double = Math.Sqrt((CDbl(pts(0).X) - pt.X) ^ 2 + (CDbl(pts(0).Y) - pt.Y) ^ 2)
            Dim n As Integer = If(closed, pts.Count, pts.Count - 1)
            For i As Integer = 0 To n - 1
                best = Math.Min(best, SegmentDistance(pts(i), pts((i + 1) Mod pts.Count), pt))
            Next
            Return best
        End Function

        Private Function SegmentDistance(ByVal a As PointF, ByVal b As PointF, ByVal p As PointF) As Double
            Dim dx As Double = CDbl(b.X) - a.X, dy As Double = CDbl(b.Y) - a.Y
            Dim len2 As Double = dx * dx + dy * dy
            Dim t As Double = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2)))
            Return Math.Sqrt((a.X + t * dx - p.X) ^ 2 + (a.Y + t * dy - p.Y) ^ 2)
        End Function

        Public Function Inside(ByVal pts As List(Of PointF), ByVal p As PointF) As Boolean
            Dim c As Boolean = False
            Dim j As Integer = pts.Count - 1
            For i As Integer = 0 To pts.Count - 1
                If ((pts(i).Y > p.Y) <> (pts(j).Y > p.Y)) AndAlso (p.X < (pts(j).X - pts(i).X) * (p.Y - pts(i).Y) / (pts(j).Y - pts(i).Y) + pts(i).X) Then c = Not c
                j = i
            Next
            Return c
        End Function

        ''' <summary>The centre of the points (the mean of the polygon's vertices).</summary>
        Public Function Centroid(ByVal pts As List(Of PointF)) As PointF
            Return New PointF(pts.Average(Function(p) p.X), pts.Average(Function(p) p.Y))
        End Function

        ''' <summary>The point of the segment a-b nearest to p.</summary>
        Public Function NearestOnSegment(ByVal p As PointF, ByVal a As PointF, ByVal b As PointF) As PointF
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim len2 As Double = dx * dx + dy * dy
            If len2 = 0 Then Return a
            Dim t As Double = Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2))
            Return New PointF(CSng(a.X + t * dx), CSng(a.Y + t * dy))
        End Function

        ''' <summary>The nearest point of a feature's outline (closed: polygon) to p.</summary>
        Public Function NearestOnFeature(ByVal p As PointF, ByVal pts As List(Of PointF), ByVal closed As Boolean) As PointF
            If pts.Count = 1 Then Return pts(0)
            Dim best As PointF = pts(0), bestD As Double = Double.MaxValue
            Dim n As Integer = If(closed, pts.Count, pts.Count - 1)
            For i As Integer = 0 To n - 1
                Dim q As PointF = NearestOnSegment(p, pts(i), pts((i + 1) Mod pts.Count))
                Dim d As Double = (q.X - p.X) ^ 2 + (q.Y - p.Y) ^ 2
                If d < bestD Then bestD = d : best = q
            Next
            Return best
        End Function
    End Module
End Namespace
