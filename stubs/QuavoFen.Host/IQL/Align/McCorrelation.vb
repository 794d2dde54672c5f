' Stand-in for the engine's correlation: normalised cross-correlation of grey values of two
' pixel grids at a shift (sampled for speed), used by the tiling and pattern matching stand-ins.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Align
    Friend Module McCorrelation
        ''' <summary>The correlation (-1..1) of B placed at (dx, dy) over A, over their common part; -2 when it is too small.</summary>
        Friend Function Ncc(ByVal a As Func(Of Integer, Integer, Single), ByVal wa As Integer, ByVal ha As Integer, ByVal b As Func(Of Integer, Integer, Single), ByVal wb As Integer, ByVal hb As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal minArea As Integer) As Double
            Dim x0 As Integer = Math.Max(0, dx), y0 As Integer = Math.Max(0, dy)
            Dim x1 As Integer = Math.Min(wa, dx + wb), y1 As Integer = Math.Min(ha, dy + hb)
            If x1 - x0 < 2 OrElse y1 - y0 < 2 OrElse (x1 - x0) * (y1 - y0) < minArea Then Return -2
            Dim stp As Integer = Math.Max(1, CInt(Math.Sqrt((x1 - x0) * (y1 - y0) / 1500.0)))
            Dim n As Integer, sa, sb, saa, sbb, sab As Double
            For y As Integer = y0 To y1 - 1 Step stp
                For x As Integer = x0 To x1 - 1 Step stp
                    Dim va As Double = a(x, y), vb As Double = b(x - dx, y - dy)
                    n += 1 : sa += va : sb += vb : saa += va * va : sbb += vb * vb : sab += va * vb
                Next
            Next
            Dim cov As Double = sab - sa * sb / n, da As Double = saa - sa * sa / n, db As Double = sbb - sb * sb / n
            If da <= 0.000001 OrElse db <= 0.000001 Then Return 0
            Return cov / Math.Sqrt(da * db)
        End Function

        ''' <summary>The shift within the radius around (dx0, dy0) with the best correlation, and that correlation.</summary>
        Friend Function BestShift(ByVal a As McFrame, ByVal b As McFrame, ByVal dx0 As Integer, ByVal dy0 As Integer, ByVal rx As Integer, ByVal ry As Integer, ByVal minArea As Integer, ByRef rank As Double) As LONGPOINT
            Dim best As New LONGPOINT With {.x = dx0, .y = dy0}
            Dim ga As Single() = a.GrayValues(), gb As Single() = b.GrayValues()
            Dim wa As Integer = a.ParentImage.Width, wb As Integer = b.ParentImage.Width
            Dim fa As Func(Of Integer, Integer, Single) = Function(x, y) ga(y * wa + x)
            Dim fb As Func(Of Integer, Integer, Single) = Function(x, y) gb(y * wb + x)
            rank = -2
            For dy As Integer = dy0 - ry To dy0 + ry
                For dx As Integer = dx0 - rx To dx0 + rx
                    Dim c As Double = Ncc(fa, wa, a.ParentImage.Height, fb, wb, b.ParentImage.Height, dx, dy, minArea)
                    If c > rank Then
                        rank = c
                        best = New LONGPOINT With {.x = dx, .y = dy}
                    End If
                Next
            Next
            Return best
        End Function
    End Module
End Namespace
