' Stand-in for the engine's region features: one closed polygon a feature, measured by its area,
' perimeter, diameters, circularity and convex hull.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McRegions
        Inherits McFeatures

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
        ''' <summary>The bounds of all regions (left, top, right, bottom); all 0 when there is none.</summary>
        Public Sub GetBounds(ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer)
            left = 0 : top = 0 : right = 0 : bottom = 0
            Dim first As Boolean = True
            For i As Integer = 0 To Count - 1
                Dim pts As Object = Nothing
                GetFeaturePoints(i, pts)
                For Each p As QuavoFen.IQL.ObjectManager.SINGLEPOINT In CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT())
                    If first Then
                        left = CInt(p.x) : right = CInt(p.x) : top = CInt(p.y) : bottom = CInt(p.y)
                        first = False
                    Else
                        left = Math.Min(left, CInt(p.x)) : right = Math.Max(right, CInt(p.x))
                        top = Math.Min(top, CInt(p.y)) : bottom = Math.Max(bottom, CInt(p.y))
                    End If
                Next
            Next
        End Sub
    End Class
End Namespace
