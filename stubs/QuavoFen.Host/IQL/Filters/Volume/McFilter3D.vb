' Stand-in for the engine's volume filters, on the one plane of an image: thinning, pruning,
' distance map, watershed separation and vectorizing of thinned lines.
Namespace QuavoFen.IQL.Filters.Volume
    Public Class McFilter3D
        Private ReadOnly _image As QuavoFen.IQL.Engine.McImage

        Public Sub New()
        End Sub

        Public Sub New(ByVal image As QuavoFen.IQL.Engine.McImage)
            _image = image
        End Sub

        Public Sub Thin3D()
            _image.SetGray(PixelOps.ToGray(PixelOps.Thin(PixelOps.Mask(_image), _image.Width, _image.Height)))
        End Sub

        ''' <summary>Removes the end pixels of the lines (spurs), a few pixels deep.</summary>
        Public Sub Prune3D(Optional ByVal length As Integer = 3)
            Dim w As Integer = _image.Width, h As Integer = _image.Height
            Dim m As Boolean() = PixelOps.Mask(_image)
            For pass As Integer = 1 To length
                Dim ends As New List(Of Integer)
                For y As Integer = 1 To h - 2
                    For x As Integer = 1 To w - 2
                        Dim i As Integer = y * w + x
                        If Not m(i) Then Continue For
                        Dim n As Integer = 0
                        For dy As Integer = -1 To 1
                            For dx As Integer = -1 To 1
                                If (dx <> 0 OrElse dy <> 0) AndAlso m(i + dy * w + dx) Then n += 1
                            Next
                        Next
                        If n <= 1 Then ends.Add(i)
                    Next
                Next
                For Each i As Integer In ends
                    m(i) = False
                Next
            Next
            _image.SetGray(PixelOps.ToGray(m))
        End Sub

        ''' <summary>A new image: each object pixel's distance to the background within the image (in pixels, up to 255).</summary>
        Public Function DistanceMap3D(Optional ByVal segValue As Object = Nothing, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing, Optional ByVal c As Object = Nothing, Optional ByVal flags As Object = Nothing) As QuavoFen.IQL.Engine.McImage
            Dim res As QuavoFen.IQL.Engine.McImage = _image.Duplicate()
            Dim d As Double() = PixelOps.Distance(PixelOps.Mask(_image), _image.Width, _image.Height, False)
            res.SetGray(d)
            res.RangeMin = 0
            res.RangeMax = Math.Max(1, Math.Min(255, d.DefaultIfEmpty(0).Max()))
            Return res
        End Function

        ''' <summary>The objects of the destination with touching ones cut apart, at the segment value (steps: the seed depth; -1: half the deepest).</summary>
        Public Function Watershed3D(Optional ByVal vSegValue As Object = 255, Optional ByVal vNumSteps As Object = -1, Optional ByVal vDest As QuavoFen.IQL.Engine.McImage = Nothing) As QuavoFen.IQL.Engine.McImage
            Dim target As QuavoFen.IQL.Engine.McImage = If(vDest, _image)
            Dim sep As Boolean() = PixelOps.Separate(PixelOps.Mask(target), target.Width, target.Height, CDbl(vNumSteps))
            Dim v As Double = CDbl(vSegValue)
            target.SetGray(sep.Select(Function(s) If(s, v, 0.0)).ToArray())
            Return target
        End Function

        ''' <summary>The thinned lines of the image as vectors: the pixels of each connected line, in walking order from an end.</summary>
        Public Function Vectorize3D(Optional ByVal mode As mcVectorize3DMode = 0) As McVectors3D
            Dim w As Integer = _image.Width, h As Integer = _image.Height
            Dim m As Boolean() = PixelOps.Mask(_image)
            Dim n As Integer
            Dim lab As Integer() = PixelOps.Label(m, w, h, n)
            Dim res As New McVectors3D()
            For part As Integer = 1 To n
                Dim pix As New HashSet(Of Integer)(Enumerable.Range(0, lab.Length).Where(Function(i) lab(i) = part))
                Dim start As Integer = pix.FirstOrDefault(Function(i) Neighbours(i, w, h).Count(Function(k) pix.Contains(k)) <= 1)
                If Not pix.Contains(start) Then start = pix.First()
                Dim walk As New List(Of QuavoFen.IQL.ObjectManager.DOUBLEPOINT3D)
                Dim cur As Integer = start
                Dim seen As New HashSet(Of Integer)
                While cur >= 0
                    seen.Add(cur)
                    walk.Add(New QuavoFen.IQL.ObjectManager.DOUBLEPOINT3D With {.x = cur Mod w, .y = cur \ w})
                    cur = Neighbours(cur, w, h).Where(Function(k) pix.Contains(k) AndAlso Not seen.Contains(k)).DefaultIfEmpty(-1).First()
                End While
                res.Lines.Add(walk.ToArray())
            Next
            Return res
        End Function

        Private Shared Function Neighbours(ByVal i As Integer, ByVal w As Integer, ByVal h As Integer) As IEnumerable(Of Integer)
            Dim x As Integer = i Mod w, y As Integer = i \ w
            Dim res As New List(Of Integer)
            For dy As Integer = -1 To 1
                For dx As Integer = -1 To 1
                    If (dx <> 0 OrElse dy <> 0) AndAlso x + dx >= 0 AndAlso y + dy >= 0 AndAlso x + dx < w AndAlso y + dy < h Then res.Add((y + dy) * w + x + dx)
                Next
            Next
            Return res
        End Function
    End Class
End Namespace
