' Stand-in for the engine's point features: one point a feature, measured by its position.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McPoints
        Inherits McFeatures
        Implements IMcPoints

        Protected Friend Overrides Function MeasureDefinitions() As List(Of McMeasure.Definition)
            Return New List(Of McMeasure.Definition) From {
                New McMeasure.Definition("mPtLocationX", "Location X", "X coordinate of the point", Function(p) p(0).X),
                New McMeasure.Definition("mPtLocationY", "Location Y", "Y coordinate of the point", Function(p) p(0).Y)}
        End Function

        Private Function GetFeaturePoints2(ByVal index As Integer, ByRef points As Object) As Integer Implements IMcPoints.GetFeaturePoints
            ' Point features hold one point each: the points of all features, from the index on.
            Dim arr As New List(Of QuavoFen.IQL.ObjectManager.SINGLEPOINT)
            For i As Integer = index To Count - 1
                arr.Add(New QuavoFen.IQL.ObjectManager.SINGLEPOINT(FeaturePoints(i)(0).X, FeaturePoints(i)(0).Y))
            Next
            points = arr.ToArray()
            Return arr.Count
        End Function

        ''' <summary>The least-squares line through the points (from the first to the last point's projection).</summary>
        Public ReadOnly Property mlPtBestFitLineAsLine As McFeatureResult
            Get
                Return New McFeatureResult(Function()
                                               Dim all As List(Of PointF) = Enumerable.Range(0, Count).Select(Function(i) FeaturePoints(i)(0)).ToList()
                                               Dim res As New McLines With {.Image = Image}
                                               If all.Count < 2 Then Return res
                                               Dim c As PointF = Geometry.Centroid(all)
                                               Dim sxx As Double = all.Sum(Function(p) (p.X - c.X) ^ 2), syy As Double = all.Sum(Function(p) (p.Y - c.Y) ^ 2), sxy As Double = all.Sum(Function(p) (p.X - c.X) * (p.Y - c.Y))
                                               Dim a As Double = 0.5 * Math.Atan2(2 * sxy, sxx - syy)
                                               Dim ts As IEnumerable(Of Double) = all.Select(Function(p) (p.X - c.X) * Math.Cos(a) + (p.Y - c.Y) * Math.Sin(a))
                                               Dim t0 As Double = ts.Min(), t1 As Double = ts.Max()
                                               res.SetFeaturePoints(0, New PointF() {New PointF(CSng(c.X + t0 * Math.Cos(a)), CSng(c.Y + t0 * Math.Sin(a))), New PointF(CSng(c.X + t1 * Math.Cos(a)), CSng(c.Y + t1 * Math.Sin(a)))})
                                               Return res
                                           End Function)
            End Get
        End Property

        ''' <summary>The least-squares circle through the points (Kasa's fit), as a region.</summary>
        Public ReadOnly Property mrPtBestFitCircleAsRegion As McFeatureResult
            Get
                Return New McFeatureResult(Function()
                                               Dim all As List(Of PointF) = Enumerable.Range(0, Count).Select(Function(i) FeaturePoints(i)(0)).ToList()
                                               Dim res As New McRegions With {.Image = Image}
                                               If all.Count < 3 Then Return res
                                               Dim c As PointF = Geometry.Centroid(all)
                                               Dim suu, svv, suv, suuu, svvv, suvv, svuu As Double
                                               For Each p As PointF In all
                                                   Dim u As Double = p.X - c.X, v As Double = p.Y - c.Y
                                                   suu += u * u : svv += v * v : suv += u * v
                                                   suuu += u * u * u : svvv += v * v * v : suvv += u * v * v : svuu += v * u * u
                                               Next
                                               Dim det As Double = suu * svv - suv * suv
                                               If Math.Abs(det) < 0.000000001 Then Return res
                                               Dim b1 As Double = (suuu + suvv) / 2, b2 As Double = (svvv + svuu) / 2
                                               Dim uc As Double = (b1 * svv - b2 * suv) / det, vc As Double = (suu * b2 - suv * b1) / det
                                               Dim r As Double = Math.Sqrt(uc * uc + vc * vc + (suu + svv) / all.Count)
                                               res.SetEllipse(0, CSng(uc + c.X), CSng(vc + c.Y), CSng(r), CSng(r))
                                               Return res
                                           End Function)
            End Get
        End Property

        ''' <summary>A point object drawn gives a point feature at its centre.</summary>
        Protected Friend Overrides Function DrawnPoints(ByVal o As QuavoFen.IQL.Display.Overlays.McGraphObj) As List(Of PointF)
            If Not TypeOf o Is QuavoFen.IQL.Display.Overlays.McGraphObjPoint Then Return Nothing
            Dim x, y As Single
            o.GetCenter(x, y)
            Return New List(Of PointF) From {New PointF(x, y)}
        End Function
    End Class
End Namespace
