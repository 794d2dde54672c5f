' Stand-in for the polygon tool's auto-trace helper: how tracing starts, and the tracing itself: from one clicked
' corner to the next, the path follows the image's edges (the way of least cost over its pixels, cheap where the
' brightness changes most), not the straight segment.
Imports System.Drawing

Namespace QuavoFen.IQL.Display.Overlays
    Public Class McAutoTrace
        Private ReadOnly _control As New Dictionary(Of Integer, Integer)

        Public Property TraceControl(ByVal which As mcAutoTraceTraceControl) As mcAutoTraceTraceControl
            Get
                Dim v As Integer = 0
                _control.TryGetValue(CInt(which), v)
                Return CType(v, mcAutoTraceTraceControl)
            End Get
            Set(ByVal value As mcAutoTraceTraceControl)
                _control(CInt(which)) = CInt(value)
            End Set
        End Property

        ''' <summary>True once auto-trace is set to start (mcTCAutoTrace set to mcAutoTraceOnDemand).</summary>
        Friend ReadOnly Property Tracing As Boolean
            Get
                Return _control.ContainsKey(mcAutoTraceTraceControl.mcTCAutoTrace) AndAlso TraceControl(mcAutoTraceTraceControl.mcTCAutoTrace) = mcAutoTraceTraceControl.mcAutoTraceOnDemand
            End Get
        End Property

        ''' <summary>The pixels from a to b (a left out) along the image's edges, within 10 pixels around the two.</summary>
        Friend Function Trace(ByVal bmp As Bitmap, ByVal a As PointF, ByVal b As PointF) As List(Of PointF)
            Dim x0 As Integer = Math.Max(0, CInt(Math.Min(a.X, b.X)) - 10), y0 As Integer = Math.Max(0, CInt(Math.Min(a.Y, b.Y)) - 10)
            Dim x1 As Integer = Math.Min(bmp.Width - 1, CInt(Math.Max(a.X, b.X)) + 10), y1 As Integer = Math.Min(bmp.Height - 1, CInt(Math.Max(a.Y, b.Y)) + 10)
            Dim w As Integer = x1 - x0 + 1, h As Integer = y1 - y0 + 1
            Dim grey(w - 1, h - 1) As Double
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim c As Color = bmp.GetPixel(x0 + x, y0 + y)
                    grey(x, y) = (CInt(c.R) + c.G + c.B) / 3.0
                Next
            Next
            ' A step onto a pixel costs little where the brightness around it changes much.
            Dim cost(w - 1, h - 1) As Double
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim gx As Double = grey(Math.Min(w - 1, x + 1), y) - grey(Math.Max(0, x - 1), y)
                    Dim gy As Double = grey(x, Math.Min(h - 1, y + 1)) - grey(x, Math.Max(0, y - 1))
                    cost(x, y) = 1 / (1 + Math.Sqrt(gx * gx + gy * gy))
                Next
            Next
            Dim sx As Integer = Math.Min(w - 1, Math.Max(0, CInt(a.X) - x0)), sy As Integer = Math.Min(h - 1, Math.Max(0, CInt(a.Y) - y0))
            Dim ex As Integer = Math.Min(w - 1, Math.Max(0, CInt(b.X) - x0)), ey As Integer = Math.Min(h - 1, Math.Max(0, CInt(b.Y) - y0))
            ' Dijkstra's shortest way over the pixels (8 neighbours).
            Dim dist(w - 1, h - 1) As Double, from(w - 1, h - 1) As Integer, done(w - 1, h - 1) As Boolean
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    dist(x, y) = Double.MaxValue : from(x, y) = -1
                Next
            Next
            dist(sx, sy) = 0
            Dim queue As New SortedSet(Of Tuple(Of Double, Integer))()
            queue.Add(Tuple.Create(0.0, sy * w + sx))
            While queue.Count > 0
                Dim n As Tuple(Of Double, Integer) = queue.Min
                queue.Remove(n)
                Dim cx As Integer = n.Item2 Mod w, cy As Integer = n.Item2 \ w
                If done(cx, cy) Then Continue While
                done(cx, cy) = True
                If cx = ex AndAlso cy = ey Then Exit While
                For dy As Integer = -1 To 1
                    For dx As Integer = -1 To 1
                        Dim nx As Integer = cx + dx, ny As Integer = cy + dy
                        If (dx = 0 AndAlso dy = 0) OrElse nx < 0 OrElse ny < 0 OrElse nx >= w OrElse ny >= h OrElse done(nx, ny) Then Continue For
                        Dim d As Double = dist(cx, cy) + cost(nx, ny) * If(dx <> 0 AndAlso dy <> 0, Math.Sqrt(2), 1)
                        If d < dist(nx, ny) Then
                            dist(nx, ny) = d : from(nx, ny) = n.Item2
                            queue.Add(Tuple.Create(d, ny * w + nx))
                        End If
                    Next
                Next
            End While
            Dim path As New List(Of PointF)
            Dim k As Integer = ey * w + ex
            While k >= 0 AndAlso k <> sy * w + sx
                path.Insert(0, New PointF(x0 + k Mod w, y0 + k \ w))
                k = from(k Mod w, k \ w)
            End While
            If path.Count = 0 OrElse path.Last() <> b Then path.Add(b)
            Return path
        End Function
    End Class
End Namespace
