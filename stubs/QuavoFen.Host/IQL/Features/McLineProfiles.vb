' Stand-in for the engine's intensity profiles along lines.
Namespace QuavoFen.IQL.Features
    Public Class McLineProfiles
        Implements IMcLineProfiles

        Friend Property Lines As McLines

        Public Property Interpretation As QuavoFen.IQL.Engine.mcInterpretation
        Public Property CalibratedIntensity As Boolean
        Public Property CalibratedLength As Boolean
        Public Property SampleMode As mcLineProfilesSampleModes
        ''' <summary>The spacing of the samples along the line.</summary>
        Public Property LengthPerSampleDesired As Double = 1
        Public Property VirtualWidth As Double = 1 Implements IMcLineProfiles.VirtualWidth

        Private _edges As McProfileEdges

        ''' <summary>The edge finder of these profiles.</summary>
        Public ReadOnly Property ProfileEdges As McProfileEdges
            Get
                If _edges Is Nothing Then _edges = New McProfileEdges(Me)
                Return _edges
            End Get
        End Property

        ''' <summary>The samples along a line (grey values of the image's active frame, between pixel centres weighted from the nearest pixels) and their positions.</summary>
        Friend Function Sample(ByVal index As Integer, ByRef positions As List(Of System.Drawing.PointF)) As Double()
            positions = New List(Of System.Drawing.PointF)
            Dim img As QuavoFen.IQL.Engine.McImage = Lines.Image
            Dim pts As List(Of System.Drawing.PointF) = Lines.FeaturePoints(index)
            If img Is Nothing OrElse pts.Count < 2 Then Return New Double() {}
            Dim gray As Single() = img.Frame(img.ActiveFrameIndex).GrayValues()
            Dim a As System.Drawing.PointF = pts(0), b As System.Drawing.PointF = pts(pts.Count - 1)
            Dim len As Double = Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2)
            Dim stepLen As Double = Math.Max(LengthPerSampleDesired, 0.1)
            Dim n As Integer = CInt(Math.Floor(len / stepLen)) + 1
            Dim nx As Double = If(len = 0, 0, -(b.Y - a.Y) / len), ny As Double = If(len = 0, 0, (b.X - a.X) / len)
            Dim half As Integer = CInt(Math.Max(0, Math.Floor((VirtualWidth - 1) / 2)))
            Dim res(n - 1) As Double
            For i As Integer = 0 To n - 1
                Dim t As Double = If(len = 0, 0, i * stepLen / len)
                Dim x As Double = a.X + t * (b.X - a.X), y As Double = a.Y + t * (b.Y - a.Y)
                positions.Add(New System.Drawing.PointF(CSng(x), CSng(y)))
                Dim sum As Double = 0, cnt As Integer = 0
                For k As Integer = -half To half
                    Dim v As Double = Bilinear(gray, img.Width, img.Height, x + k * nx, y + k * ny)
                    If Not Double.IsNaN(v) Then sum += v : cnt += 1
                Next
                res(i) = If(cnt = 0, 0, sum / cnt)
            Next
            Return res
        End Function

        ''' <summary>The grey level at a point between pixel centres (weighted from the four nearest pixels); NaN outside the image.</summary>
        Private Shared Function Bilinear(ByVal gray As Single(), ByVal w As Integer, ByVal h As Integer, ByVal x As Double, ByVal y As Double) As Double
            If x < 0 OrElse y < 0 OrElse x > w - 1 OrElse y > h - 1 Then Return Double.NaN
            Dim x0 As Integer = Math.Min(CInt(Math.Floor(x)), w - 1), y0 As Integer = Math.Min(CInt(Math.Floor(y)), h - 1)
            Dim x1 As Integer = Math.Min(x0 + 1, w - 1), y1 As Integer = Math.Min(y0 + 1, h - 1)
            Dim fx As Double = x - x0, fy As Double = y - y0
            Return (gray(y0 * w + x0) * (1 - fx) + gray(y0 * w + x1) * fx) * (1 - fy) + (gray(y1 * w + x0) * (1 - fx) + gray(y1 * w + x1) * fx) * fy
        End Function
    End Class
End Namespace
