' Stand-in for the engine's tiling operator: finds where each tile of a grid lies against its
' left and upper neighbours (searched around the given overlap by correlation) and joins the
' tiles' pixels at their offsets into one image.
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Align
    Public Class McTiling
        Implements IMcTiling

        Private _cols, _rows As Integer
        Private _frames As McFrame()
        Private _offsets As LONGPOINT()
        Private _shifts As Double()

        Public ReadOnly Property TilingMethodFFT As IMcTileAlgFFT = New McTileAlgFFT()
        Public Property DoGlobalOptimization As Boolean
        Public Property SearchRadiusPercent As Double = 50
        Public Property ThresholdLimit As Double
        Public Property OptimizationCoverage As Double = 0.25

        Public Sub SetTilingLayout(ByVal columns As Integer, ByVal rows As Integer, ByVal order As mcTilingOrder)
            _cols = columns
            _rows = rows
        End Sub

        ''' <summary>The frames, row by row from the top left.</summary>
        Public Sub SetSourceForTiling(ByVal frames As McFrame())
            _frames = frames
        End Sub

        Public Sub SetTilingOffsets(ByVal offsets As LONGPOINT())
            _offsets = offsets
        End Sub

        ''' <summary>The top-left corner of each tile in the mosaic (LONGPOINT()).</summary>
        Public Function GetTilingOffsets() As Object
            Return _offsets
        End Function

        ''' <summary>Six values a tile: shift from the left tile (dx, dy, rank), then from the upper tile.</summary>
        Public Function GetTilingShiftsAndRanks() As Object Implements IMcTiling.GetTilingShiftsAndRanks
            Return _shifts
        End Function

        Public Function GetTileOrder() As Long() Implements IMcTiling.GetTileOrder
            Return Enumerable.Range(0, If(_frames Is Nothing, 0, _frames.Length)).Select(Function(i) CLng(i)).ToArray()
        End Function

        Public Sub CalculateTiling()
            Dim n As Integer = _frames.Length
            Dim pos(n - 1) As LONGPOINT
            ReDim _shifts(n * 6 - 1)
            Dim ox As Integer = CInt(TilingMethodFFT.OverlapX), oy As Integer = CInt(TilingMethodFFT.OverlapY)
            For i As Integer = 1 To n - 1
                Dim c As Integer = i Mod _cols, r As Integer = i \ _cols
                Dim refIndex As Integer = If(c > 0, i - 1, i - _cols)
                Dim a As McFrame = _frames(refIndex), b As McFrame = _frames(i)
                Dim rank As Double, s As LONGPOINT
                If c > 0 Then
                    Dim rad As Integer = Math.Max(1, CInt(ox * SearchRadiusPercent / 100))
                    s = BestShift(a, b, a.ParentImage.Width - ox, 0, rad, rad, Math.Max(4, ox * b.ParentImage.Height \ 4), rank)
                Else
                    Dim rad As Integer = Math.Max(1, CInt(oy * SearchRadiusPercent / 100))
                    s = BestShift(a, b, 0, a.ParentImage.Height - oy, rad, rad, Math.Max(4, oy * b.ParentImage.Width \ 4), rank)
                End If
                ' A match below the threshold keeps the nominal overlap.
                If ThresholdLimit > 0 AndAlso rank < ThresholdLimit Then
                    s = If(c > 0, New LONGPOINT With {.x = a.ParentImage.Width - ox}, New LONGPOINT With {.y = a.ParentImage.Height - oy})
                    rank = 0
                End If
                Dim k As Integer = i * 6 + If(c > 0, 0, 3)
                _shifts(k) = s.x : _shifts(k + 1) = s.y : _shifts(k + 2) = Math.Max(0, rank)
                pos(i) = New LONGPOINT With {.x = pos(refIndex).x + s.x, .y = pos(refIndex).y + s.y}
            Next
            Dim mx As Integer = pos.Min(Function(p) p.x), my As Integer = pos.Min(Function(p) p.y)
            _offsets = pos.Select(Function(p) New LONGPOINT With {.x = p.x - mx, .y = p.y - my}).ToArray()
        End Sub

        ''' <summary>
        ''' Joins the tiles' pixels at their offsets into a new image of the area (the whole mosaic
        ''' when area is empty). Overlaps take the later tile, the brighter pixel (Maximum) or a
        ''' blend weighted by the distance to each tile's edge.
        ''' </summary>
        Public Function Stitch(ByVal method As mcTileStitchingMethod, ByVal area As Rectangle) As McImage
            Dim bounds As Rectangle = Rectangle.Empty
            For i As Integer = 0 To _frames.Length - 1
                Dim r As New Rectangle(_offsets(i).x, _offsets(i).y, _frames(i).ParentImage.Width, _frames(i).ParentImage.Height)
                bounds = If(i = 0, r, Rectangle.Union(bounds, r))
            Next
            If Not area.IsEmpty Then bounds = area
            Dim w As Integer = bounds.Width, h As Integer = bounds.Height
            Dim acc(w * h * 3 - 1) As Double, wsum(w * h - 1) As Double
            Dim px(w * h - 1) As Integer
            For i As Integer = 0 To _frames.Length - 1
                Dim f As McFrame = _frames(i), fw As Integer = f.ParentImage.Width, fh As Integer = f.ParentImage.Height
                For y As Integer = 0 To fh - 1
                    Dim ty As Integer = _offsets(i).y + y - bounds.Top
                    If ty < 0 OrElse ty >= h Then Continue For
                    For x As Integer = 0 To fw - 1
                        Dim tx As Integer = _offsets(i).x + x - bounds.Left
                        If tx < 0 OrElse tx >= w Then Continue For
                        Dim c As Color = f.GetPixel(x, y), k As Integer = ty * w + tx
                        Select Case method
                            Case mcTileStitchingMethod.mcTileStitchingInterpolLinearBlend, mcTileStitchingMethod.mcTileStitchingInterpolblendWithMask
                                Dim wt As Double = 1 + Math.Min(Math.Min(x, fw - 1 - x), Math.Min(y, fh - 1 - y))
                                acc(k * 3) += c.R * wt : acc(k * 3 + 1) += c.G * wt : acc(k * 3 + 2) += c.B * wt : wsum(k) += wt
                            Case mcTileStitchingMethod.mctsmMaximum
                                Dim o As Color = Color.FromArgb(px(k))
                                px(k) = Color.FromArgb(255, Math.Max(o.R, c.R), Math.Max(o.G, c.G), Math.Max(o.B, c.B)).ToArgb()
                            Case Else
                                px(k) = c.ToArgb() Or &HFF000000
                        End Select
                    Next
                Next
            Next
            For k As Integer = 0 To w * h - 1
                If wsum(k) > 0 Then px(k) = Color.FromArgb(255, CInt(acc(k * 3) / wsum(k)), CInt(acc(k * 3 + 1) / wsum(k)), CInt(acc(k * 3 + 2) / wsum(k))).ToArgb()
                If px(k) = 0 Then px(k) = &HFF000000
            Next
            Return New McImage("Stitched", w, h, New List(Of Integer()) From {px})
        End Function
    End Class
End Namespace
