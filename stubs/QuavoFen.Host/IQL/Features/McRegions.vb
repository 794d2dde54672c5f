' Stand-in for the engine's region features: one closed polygon a feature, measured by its area,
' perimeter, diameters, circularity and convex hull.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McRegions
        Inherits McFeatures
        Implements IMcRegions2

        Protected Overrides ReadOnly Property ClosedShape As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Friend Overrides Function MeasureDefinitions() As List(Of McMeasure.Definition)
            Return New List(Of McMeasure.Definition) From {
                New McMeasure.Definition("mRgnArea", "Area", "Area of the region", Function(p) Geometry.Area(p)),
                New McMeasure.Definition("mRgnPerimeter", "Perimeter", "Length of the region's outline", Function(p) Geometry.PathLength(p, True)),
                New McMeasure.Definition("mRgnLength", "Length", "Largest distance between two outline points", Function(p) Geometry.MaxCaliper(p)),
                New McMeasure.Definition("mRgnMeanDiameter", "Mean diameter", "Mean of the region's diameters (2 * sqrt(area / pi))", Function(p) 2 * Math.Sqrt(Geometry.Area(p) / Math.PI)),
                New McMeasure.Definition("mRgnCircularity", "Circularity", "Perimeter squared over 4 pi area (1 for a circle)",
                                         Function(p) If(Geometry.Area(p) = 0, 0, Geometry.PathLength(p, True) ^ 2 / (4 * Math.PI * Geometry.Area(p)))),
                New McMeasure.Definition("mConvexArea", "Convex area", "Area of the region's convex hull", Function(p) Geometry.Area(Geometry.ConvexHull(p))),
                New McMeasure.Definition("mConvexPerimeter", "Convex perimeter", "Perimeter of the region's convex hull", Function(p) Geometry.PathLength(Geometry.ConvexHull(p), True)),
                New McMeasure.Definition("mEquivalentDiameterArea", "Equivalent diameter", "Diameter of the circle of the same area", Function(p) 2 * Math.Sqrt(Geometry.Area(p) / Math.PI))}
        End Function

        ''' <summary>Sets a feature to the rectangle (x1, y1)-(x2, y2).</summary>
        Public Sub SetBox(ByVal index As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
            SetFeaturePoints(index, New PointF() {New PointF(x1, y1), New PointF(x2, y1), New PointF(x2, y2), New PointF(x1, y2)})
        End Sub

        ''' <summary>Sets a feature to the ellipse of a centre, radii and angle (degrees), as a 64-point polygon.</summary>
        Public Sub SetEllipse(ByVal index As Integer, ByVal cx As Single, ByVal cy As Single, ByVal rx As Single, ByVal ry As Single, Optional ByVal angle As Single = 0)
            Dim pts(63) As PointF
            Dim a As Double = angle * Math.PI / 180
            For i As Integer = 0 To 63
                Dim t As Double = 2 * Math.PI * i / 64
                Dim x As Double = rx * Math.Cos(t), y As Double = ry * Math.Sin(t)
                pts(i) = New PointF(CSng(cx + x * Math.Cos(a) - y * Math.Sin(a)), CSng(cy + x * Math.Sin(a) + y * Math.Cos(a)))
            Next
            SetFeaturePoints(index, pts)
        End Sub

        ''' <summary>Fills the regions' holes (the stand-in's regions are outlines without holes).</summary>
        Public Sub FillHoles()
            If Holes IsNot Nothing Then Holes.Reset()
        End Sub

        ''' <summary>The bounding box of all regions.</summary>
        Public Sub GetBounds(ByRef left As Object, ByRef top As Object, ByRef right As Object, ByRef bottom As Object)
            Dim all As List(Of PointF) = Items.SelectMany(Function(f) f).ToList()
            If all.Count = 0 Then left = 0 : top = 0 : right = 0 : bottom = 0 : Return
            left = CInt(Math.Floor(all.Min(Function(p) p.X))) : top = CInt(Math.Floor(all.Min(Function(p) p.Y)))
            right = CInt(Math.Ceiling(all.Max(Function(p) p.X))) : bottom = CInt(Math.Ceiling(all.Max(Function(p) p.Y)))
        End Sub

        Private ReadOnly _boxes As New Dictionary(Of Integer, Tuple(Of RectangleF, Single))

        ''' <summary>Sets a region to a box (left, top, right, bottom before rotation) turned by an angle (degrees) about its centre.</summary>
        Public Sub SetRotatableBox(ByVal index As Integer, ByVal box As Object, ByVal angle As Single)
            Dim r As RectangleF = RectangleF.FromLTRB(CSng(box.left), CSng(box.top), CSng(box.right), CSng(box.bottom))
            Dim cx As Single = r.X + r.Width / 2, cy As Single = r.Y + r.Height / 2
            Dim a As Double = angle * Math.PI / 180
            Dim corners As PointF() = {New PointF(r.Left, r.Top), New PointF(r.Right, r.Top), New PointF(r.Right, r.Bottom), New PointF(r.Left, r.Bottom)}
            For i As Integer = 0 To 3
                Dim x As Double = corners(i).X - cx, y As Double = corners(i).Y - cy
                corners(i) = New PointF(CSng(cx + x * Math.Cos(a) - y * Math.Sin(a)), CSng(cy + x * Math.Sin(a) + y * Math.Cos(a)))
            Next
            SetFeaturePoints(index, corners)
            _boxes(Identifier(Math.Min(index, Count - 1))) = Tuple.Create(r, angle)
        End Sub

        ''' <summary>The box and angle a region was set to (else its bounding box, angle 0).</summary>
        Public Sub GetRotatableBox(ByVal index As Integer, ByRef box As Object, ByRef angle As Object)
            Dim t As Tuple(Of RectangleF, Single) = Nothing
            Dim r As RectangleF
            If _boxes.TryGetValue(Identifier(index), t) Then
                r = t.Item1 : angle = t.Item2
            Else
                Dim l, tp, rt, b As Single
                GetFeatureBoundingBox(index, l, tp, rt, b)
                r = RectangleF.FromLTRB(l, tp, rt, b) : angle = 0.0F
            End If
            Dim sr As New QuavoFen.IQL.ObjectManager.SINGLERECT
            sr.left = r.Left : sr.top = r.Top : sr.right = r.Right : sr.bottom = r.Bottom
            box = sr
        End Sub

        ''' <summary>Removes the regions that lie inside the given ones (their centre inside).</summary>
        Public Sub MaskOff(ByVal mask As McRegions)
            If mask Is Nothing OrElse mask.Count = 0 Then Return
            For i As Integer = Count - 1 To 0 Step -1
                Dim c As PointF = Geometry.Centroid(Items(i))
                For j As Integer = 0 To mask.Count - 1
                    If mask.FeatureFromPoint(c.X, c.Y, 0) = j Then RemoveFeature(i) : Exit For
                Next
            Next
        End Sub

        ''' <summary>
        ''' Splits regions (all, or the indexes of an array selector) along lines: each region that a
        ''' line crosses becomes its two sides. Without lines, each region is cut at its narrowest
        ''' waist between two concave outline points (two touching objects), if it has one.
        ''' </summary>
        Public Sub SplitRegion(ByVal lines As Object, Optional ByVal selector As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal maxSize As Object = Nothing)
            Dim cuts As McFeatures = TryCast(lines, McFeatures)
            Dim chosen As List(Of Integer) = If(TypeOf selector Is Array, CType(selector, IEnumerable).Cast(Of Object)().Select(Function(x) CInt(x)).ToList(), Enumerable.Range(0, Count).ToList())
            For Each i As Integer In chosen.OrderByDescending(Function(x) x)
                If cuts Is Nothing Then
                    Dim parts As List(Of PointF)() = SplitAtWaist(Items(i))
                    If parts IsNot Nothing Then SetFeaturePoints(i, parts(0)) : SetFeaturePoints(Count, parts(1))
                    Continue For
                End If
                For c As Integer = 0 To cuts.Count - 1
                    Dim l As List(Of PointF) = cuts.FeaturePoints(c)
                    If l.Count < 2 Then Continue For
                    Dim parts As List(Of PointF)() = SplitAlong(Items(i), l(0), l(l.Count - 1))
                    If parts IsNot Nothing Then SetFeaturePoints(i, parts(0)) : SetFeaturePoints(Count, parts(1))
                Next
            Next
        End Sub

        ''' <summary>The two sides of a polygon cut by the segment a-b (Nothing unless the segment crosses its outline twice).</summary>
        Private Shared Function SplitAlong(ByVal pts As List(Of PointF), ByVal a As PointF, ByVal b As PointF) As List(Of PointF)()
            Dim side1 As New List(Of PointF), side2 As New List(Of PointF), crossings As Integer = 0
            Dim sideOf As Func(Of PointF, Double) = Function(p) (b.X - a.X) * (p.Y - a.Y) - (b.Y - a.Y) * (p.X - a.X)
            For k As Integer = 0 To pts.Count - 1
                Dim p As PointF = pts(k), q As PointF = pts((k + 1) Mod pts.Count)
                Dim sp As Double = sideOf(p), sq As Double = sideOf(q)
                If sp >= 0 Then side1.Add(p) Else side2.Add(p)
                If (sp >= 0) <> (sq >= 0) Then
                    Dim f As Double = sp / (sp - sq)
                    Dim x As New PointF(CSng(p.X + (q.X - p.X) * f), CSng(p.Y + (q.Y - p.Y) * f))
                    side1.Add(x) : side2.Add(x)
                    Dim t As Double = ((x.X - a.X) * (b.X - a.X) + (x.Y - a.Y) * (b.Y - a.Y)) / ((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2)
                    If t >= 0 AndAlso t <= 1 Then crossings += 1
                End If
            Next
            Return If(crossings >= 2 AndAlso side1.Count >= 3 AndAlso side2.Count >= 3, {side1, side2}, Nothing)
        End Function

        ''' <summary>
        ''' The two parts of a polygon cut along its shortest chord between two concave points (2
        ''' pixels or more inside its convex hull) that leaves a fifth of the outline or more on each side.
        ''' </summary>
        Private Shared Function SplitAtWaist(ByVal pts As List(Of PointF)) As List(Of PointF)()
            Dim hull As List(Of PointF) = Geometry.ConvexHull(pts)
            hull.Add(hull(0))
            Dim n As Integer = pts.Count
            Dim along(n) As Double
            For k As Integer = 1 To n
                along(k) = along(k - 1) + Math.Sqrt((pts(k Mod n).X - pts(k - 1).X) ^ 2 + (pts(k Mod n).Y - pts(k - 1).Y) ^ 2)
            Next
            Dim concave As List(Of Integer) = Enumerable.Range(0, n).Where(Function(k) Geometry.DistanceToFeature(hull, pts(k), False) >= 2).ToList()
            Dim best As Double = Double.MaxValue, bi As Integer = -1, bj As Integer = -1
            For Each i As Integer In concave
                For Each j As Integer In concave.Where(Function(k) k > i)
                    Dim arc As Double = along(j) - along(i)
                    If arc < along(n) / 5 OrElse along(n) - arc < along(n) / 5 Then Continue For
                    Dim d As Double = Math.Sqrt((pts(i).X - pts(j).X) ^ 2 + (pts(i).Y - pts(j).Y) ^ 2)
                    If d < best Then best = d : bi = i : bj = j
                Next
            Next
            If bi < 0 Then Return Nothing
            Return {pts.GetRange(bi, bj - bi + 1), pts.Skip(bj).Concat(pts.Take(bi + 1)).ToList()}
        End Function

        ''' <summary>The number of holes of each region (none here), and the indexes of its holes.</summary>
        Public ReadOnly Property mRgnNumHoles As McMeasure
            Get
                Return New McMeasure(Me, New McMeasure.Definition("mRgnNumHoles", "Holes", "Number of holes of the region", Function(p) 0))
            End Get
        End Property

        Public ReadOnly Property mvRgnHoleIndices As McMeasure
            Get
                Return New McMeasure(Me, New McMeasure.Definition("mvRgnHoleIndices", "Hole indexes", "Indexes of the region's holes", Function(p) -1))
            End Get
        End Property

        Private Sub CopyFrom2(ByVal source As Object) Implements IMcRegions2.CopyFrom
            CopyFrom(source)
        End Sub

        Private Function CreateFeatureMask2(Optional ByVal flags As Object = Nothing, Optional ByVal selector As Object = Nothing) As Object Implements IMcRegions2.CreateFeatureMask
            Return CreateFeatureMask(flags, selector)
        End Function

        Private ReadOnly Property AutoDisplayOverlay2 As QuavoFen.IQL.Display.Overlays.McGraphOverlay Implements IMcRegions2.AutoDisplayOverlay
            Get
                Return AutoDisplayOverlay
            End Get
        End Property

        Private Sub Reset2() Implements IMcRegions2.Reset
            Reset()
        End Sub

        Private Sub SetBox2(ByVal index As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) Implements IMcRegions2.SetBox
            SetBox(index, x1, y1, x2, y2)
        End Sub

        ''' <summary>The bounding boxes of the regions.</summary>
        Public ReadOnly Property Boxes As List(Of Rectangle) Implements IMcRegions2.Boxes
            Get
                Dim res As New List(Of Rectangle)
                For i As Integer = 0 To Count - 1
                    Dim l, t, r, b As Single
                    GetFeatureBoundingBox(i, l, t, r, b)
                    res.Add(Rectangle.FromLTRB(CInt(l), CInt(t), CInt(r) + 1, CInt(b) + 1))
                Next
                Return res
            End Get
        End Property

        ''' <summary>A closed polygon, rectangle, ellipse or circle drawn gives a region of its outline.</summary>
        Protected Friend Overrides Function DrawnPoints(ByVal o As QuavoFen.IQL.Display.Overlays.McGraphObj) As List(Of PointF)
            Dim r As RectangleF = o.Bounds
            If TypeOf o Is QuavoFen.IQL.Display.Overlays.McGraphObjPoly Then
                Dim p As QuavoFen.IQL.Display.Overlays.McGraphObjPoly = CType(o, QuavoFen.IQL.Display.Overlays.McGraphObjPoly)
                Return If(p.Closed AndAlso p.Points.Count >= 3, New List(Of PointF)(p.Points), Nothing)
            ElseIf TypeOf o Is QuavoFen.IQL.Display.Overlays.McGraphObjEllipse Then
                Dim pts As New List(Of PointF)
                For i As Integer = 0 To 63
                    Dim t As Double = 2 * Math.PI * i / 64
                    pts.Add(New PointF(CSng(r.X + r.Width / 2 * (1 + Math.Cos(t))), CSng(r.Y + r.Height / 2 * (1 + Math.Sin(t)))))
                Next
                Return pts
            ElseIf o.GetType() Is GetType(QuavoFen.IQL.Display.Overlays.McGraphObjRect) Then
                Return New List(Of PointF) From {New PointF(r.Left, r.Top), New PointF(r.Right, r.Top), New PointF(r.Right, r.Bottom), New PointF(r.Left, r.Bottom)}
            End If
            Return Nothing
        End Function
    End Class
End Namespace
