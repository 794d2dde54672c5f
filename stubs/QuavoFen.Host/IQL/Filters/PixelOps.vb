' Stand-in helpers of the engine's filters: binary masks, connected parts, distance maps, thinning
' and seeded growing on the grey values of an image's active frame.
Namespace QuavoFen.IQL.Filters
    Friend Module PixelOps
        Public Function Mask(ByVal img As QuavoFen.IQL.Engine.McImage, Optional ByVal threshold As Double = 0) As Boolean()
            Return img.Gray().Select(Function(v) v > threshold).ToArray()
        End Function

        Public Function ToGray(ByVal m As Boolean()) As Double()
            Return m.Select(Function(b) If(b, 255.0, 0.0)).ToArray()
        End Function

        ''' <summary>Labels of the 8-connected parts of a mask (0: background), and their number.</summary>
        Public Function Label(ByVal m As Boolean(), ByVal w As Integer, ByVal h As Integer, ByRef count As Integer) As Integer()
            Dim lab(m.Length - 1) As Integer
            count = 0
            Dim q As New Stack(Of Integer)
            For i As Integer = 0 To m.Length - 1
                If Not m(i) OrElse lab(i) <> 0 Then Continue For
                count += 1
                lab(i) = count : q.Push(i)
                While q.Count > 0
                    Dim p As Integer = q.Pop(), x As Integer = p Mod w, y As Integer = p \ w
                    For dy As Integer = -1 To 1
                        For dx As Integer = -1 To 1
                            Dim nx As Integer = x + dx, ny As Integer = y + dy
                            If nx < 0 OrElse ny < 0 OrElse nx >= w OrElse ny >= h Then Continue For
                            Dim n As Integer = ny * w + nx
                            If m(n) AndAlso lab(n) = 0 Then lab(n) = count : q.Push(n)
                        Next
                    Next
                End While
            Next
            Return lab
        End Function

        ''' <summary>The chamfer distance (3-4, in pixels) of each mask pixel to the background (outside the image too, unless edgeIsBackground is False).</summary>
        Public Function Distance(ByVal m As Boolean(), ByVal w As Integer, ByVal h As Integer, Optional ByVal edgeIsBackground As Boolean = True) As Double()
            Dim d(m.Length - 1) As Double
            Dim big As Double = 1.0E+9
            For i As Integer = 0 To m.Length - 1
                d(i) = If(m(i), big, 0)
            Next
            For pass As Integer = 0 To 1
                Dim ys As IEnumerable(Of Integer) = If(pass = 0, Enumerable.Range(0, h), Enumerable.Range(0, h).Reverse())
                For Each y As Integer In ys
                    Dim xs As IEnumerable(Of Integer) = If(pass = 0, Enumerable.Range(0, w), Enumerable.Range(0, w).Reverse())
                    For Each x As Integer In xs
                        Dim i As Integer = y * w + x
                        If d(i) = 0 Then Continue For
                        Dim sgn As Integer = If(pass = 0, -1, 1)
                        For Each o In {Tuple.Create(sgn, 0, 3.0), Tuple.Create(0, sgn, 3.0), Tuple.Create(sgn, sgn, 4.0), Tuple.Create(-sgn, sgn, 4.0)}
                            Dim nx As Integer = x + o.Item1, ny As Integer = y + o.Item2
                            Dim v As Double = If(nx < 0 OrElse ny < 0 OrElse nx >= w OrElse ny >= h, If(edgeIsBackground, 0, big), d(ny * w + nx)) + o.Item3
                            If v < d(i) Then d(i) = v
                        Next
                    Next
                Next
            Next
            Return d.Select(Function(v) v / 3).ToArray()
        End Function

        ''' <summary>Thins a mask to one-pixel lines (Zhang and Suen).</summary>
        Public Function Thin(ByVal m As Boolean(), ByVal w As Integer, ByVal h As Integer) As Boolean()
            Dim a As Boolean() = CType(m.Clone(), Boolean())
            Dim changed As Boolean = True
            While changed
                changed = False
                For stp As Integer = 0 To 1
                    Dim del As New List(Of Integer)
                    For y As Integer = 1 To h - 2
                        For x As Integer = 1 To w - 2
                            Dim i As Integer = y * w + x
                            If Not a(i) Then Continue For
                            Dim p As Boolean() = {a(i - w), a(i - w + 1), a(i + 1), a(i + w + 1), a(i + w), a(i + w - 1), a(i - 1), a(i - w - 1)}
                            Dim b As Integer = p.Count(Function(v) v)
                            Dim t As Integer = 0
                            For k As Integer = 0 To 7
                                If Not p(k) AndAlso p((k + 1) Mod 8) Then t += 1
                            Next
                            If b < 2 OrElse b > 6 OrElse t <> 1 Then Continue For
                            If stp = 0 AndAlso (p(0) AndAlso p(2) AndAlso p(4) OrElse p(2) AndAlso p(4) AndAlso p(6)) Then Continue For
                            If stp = 1 AndAlso (p(0) AndAlso p(2) AndAlso p(6) OrElse p(0) AndAlso p(4) AndAlso p(6)) Then Continue For
                            del.Add(i)
                        Next
                    Next
                    For Each i As Integer In del
                        a(i) = False
                    Next
                    If del.Count > 0 Then changed = True
                Next
            End While
            Return a
        End Function

        ''' <summary>
        ''' Splits touching objects: seeds are the parts of the mask deeper than depth (distance to the
        ''' background), grown back over the mask; pixels where two seeds meet become background.
        ''' </summary>
        Public Function Separate(ByVal m As Boolean(), ByVal w As Integer, ByVal h As Integer, ByVal depth As Double) As Boolean()
            Dim d As Double() = Distance(m, w, h)
            If depth < 0 Then depth = d.DefaultIfEmpty(0).Max() / 2
            Dim n As Integer
            Dim seeds As Integer() = Label(d.Select(Function(v) v > depth).ToArray(), w, h, n)
            Dim res As Boolean() = CType(m.Clone(), Boolean())
            Dim q As New Queue(Of Integer)
            For i As Integer = 0 To seeds.Length - 1
                If seeds(i) <> 0 Then q.Enqueue(i)
            Next
            While q.Count > 0
                Dim p As Integer = q.Dequeue(), x As Integer = p Mod w, y As Integer = p \ w
                For Each o In {Tuple.Create(1, 0), Tuple.Create(-1, 0), Tuple.Create(0, 1), Tuple.Create(0, -1)}
                    Dim nx As Integer = x + o.Item1, ny As Integer = y + o.Item2
                    If nx < 0 OrElse ny < 0 OrElse nx >= w OrElse ny >= h Then Continue For
                    Dim k As Integer = ny * w + nx
                    If Not m(k) Then Continue For
                    If seeds(k) = 0 Then
                        seeds(k) = seeds(p) : q.Enqueue(k)
                    ElseIf seeds(k) <> seeds(p) AndAlso seeds(k) > 0 AndAlso seeds(p) > 0 Then
                        res(k) = False
                    End If
                Next
            End While
            Return res
        End Function
    End Module
End Namespace
