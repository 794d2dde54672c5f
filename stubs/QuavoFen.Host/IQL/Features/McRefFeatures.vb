' Stand-in for the engine's reference measurements: lines from the features (the first one) to a
' reference feature: between their centres, their nearest or farthest points, the perpendicular
' from a point to a line, and incremental distances.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McRefFeatures
        Private ReadOnly _owner As McFeatures

        Friend Sub New(ByVal owner As McFeatures)
            _owner = owner
        End Sub

        ''' <summary>The feature the measurements are taken to.</summary>
        Public Property ReferenceFeature As McFeatures

        Private Function Pts(ByVal f As McFeatures) As List(Of PointF)
            Return f.FeaturePoints(0)
        End Function

        Private Function LineOf(ByVal a As PointF, ByVal b As PointF) As McLines
            Dim res As New McLines With {.Image = _owner.Image}
            res.SetFeaturePoints(0, New PointF() {a, b})
            Return res
        End Function

        Private Function Closed(ByVal f As McFeatures) As Boolean
            Return TypeOf f Is McRegions
        End Function

        Public ReadOnly Property mlRefDistanceAsLine As McFeatureResult
            Get
                Return New McFeatureResult(Function() LineOf(Geometry.Centroid(Pts(_owner)), Geometry.Centroid(Pts(ReferenceFeature))))
            End Get
        End Property

        ''' <summary>For two lines: between their middle points.</summary>
        Public ReadOnly Property mlRefMeanGapAsLine As McFeatureResult
            Get
                Return mlRefDistanceAsLine
            End Get
        End Property

        Public ReadOnly Property mlRefMinDistanceAsLine As McFeatureResult
            Get
                Return New McFeatureResult(Function() Nearest())
            End Get
        End Property

        Public ReadOnly Property mlRefMinGapAsLine As McFeatureResult
            Get
                Return mlRefMinDistanceAsLine
            End Get
        End Property

        Public ReadOnly Property mlRefMaxDistanceAsLine As McFeatureResult
            Get
                Return New McFeatureResult(Function() Farthest())
            End Get
        End Property

        Public ReadOnly Property mlRefMaxGapAsLine As McFeatureResult
            Get
                Return mlRefMaxDistanceAsLine
            End Get
        End Property

        ''' <summary>From the feature's first point at right angles to the reference line.</summary>
        Public ReadOnly Property mlRefPerpDistanceAsLine As McFeatureResult
            Get
                Return New McFeatureResult(Function()
                                               Dim p As PointF = Pts(_owner)(0)
                                               Dim r As List(Of PointF) = Pts(ReferenceFeature)
                                               Dim a As PointF = r(0), b As PointF = r(r.Count - 1)
                                               Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
                                               Dim len2 As Double = Math.Max(dx * dx + dy * dy, 0.000001)
                                               Dim t As Double = ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2
                                               Return LineOf(p, New PointF(CSng(a.X + t * dx), CSng(a.Y + t * dy)))
                                           End Function)
            End Get
        End Property

        ''' <summary>Lines from points of the feature's outline, StepSize apart, to the nearest point of the reference.</summary>
        Public ReadOnly Property mlRefIncrDistAsLines As McMeasRefBasic
            Get
                Return New McMeasRefBasic(Me)
            End Get
        End Property

        Friend Function IncrementalLines(ByVal stepSize As Double) As McLines
            Dim res As New McLines With {.Image = _owner.Image}
            Dim src As List(Of PointF) = Pts(_owner)
            Dim refPts As List(Of PointF) = Pts(ReferenceFeature)
            Dim carried As Double = 0
            For i As Integer = 0 To src.Count - 1
                Dim a As PointF = src(i), b As PointF = src((i + 1) Mod src.Count)
                If i = src.Count - 1 AndAlso Not Closed(_owner) Then b = a
                Dim len As Double = Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2)
                Dim d As Double = carried
                While d <= len
                    Dim t As Double = If(len = 0, 0, d / len)
                    Dim p As New PointF(CSng(a.X + t * (b.X - a.X)), CSng(a.Y + t * (b.Y - a.Y)))
                    res.SetFeaturePoints(res.Count, New PointF() {p, Geometry.NearestOnFeature(p, refPts, Closed(ReferenceFeature))})
                    d += Math.Max(stepSize, 0.5)
                    If len = 0 Then Exit While
                End While
                carried = d - len
            Next
            Return res
        End Function

        Private Function Nearest() As McLines
            Dim a As List(Of PointF) = Pts(_owner), b As List(Of PointF) = Pts(ReferenceFeature)
            Dim bestD As Double = Double.MaxValue, p1 As PointF, p2 As PointF
            For Each p As PointF In a
                Dim q As PointF = Geometry.NearestOnFeature(p, b, Closed(ReferenceFeature))
                Dim d As Double = (q.X - p.X) ^ 2 + (q.Y - p.Y) ^ 2
                If d < bestD Then bestD = d : p1 = p : p2 = q
            Next
            For Each q As PointF In b
                Dim p As PointF = Geometry.NearestOnFeature(q, a, Closed(_owner))
                Dim d As Double = (q.X - p.X) ^ 2 + (q.Y - p.Y) ^ 2
                If d < bestD Then bestD = d : p1 = p : p2 = q
            Next
            Return LineOf(p1, p2)
        End Function

        Private Function Farthest() As McLines
            Dim bestD As Double = -1, p1 As PointF, p2 As PointF
            For Each p As PointF In Pts(_owner)
                For Each q As PointF In Pts(ReferenceFeature)
                    Dim d As Double = (q.X - p.X) ^ 2 + (q.Y - p.Y) ^ 2
                    If d > bestD Then bestD = d : p1 = p : p2 = q
                Next
            Next
            Return LineOf(p1, p2)
        End Function
    End Class
End Namespace
