' Stand-in for the engine's histogram of an image: 256 bins of intensity a channel (grey for a
' grey image; red, green and blue for a colour one), their statistics and the automatic dark and
' bright ranges split at Otsu's threshold.
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Operations
    Public Class McHistogram
        Implements IMcHistogram2

        ''' <summary>A range of intensities (Start, End) of a channel's threshold.</summary>
        Public Class Range
            Public Property Start As Double
            Public Property [End] As Double
        End Class

        Private _counts As Double(,)
        Private _channels As Integer
        Private ReadOnly _image As McImage

        Public Sub New(ByVal image As McImage)
            _image = image
            If image Is Nothing OrElse image.FrameCount = 0 Then
                ReDim _counts(255, 0)
                _channels = 1
                Return
            End If
            Dim bmp As Bitmap = image.Bitmaps(image.ActiveFrameIndex)
            Dim grey As Boolean = True
            For y As Integer = 0 To bmp.Height - 1 Step Math.Max(1, bmp.Height \ 16)
                For x As Integer = 0 To bmp.Width - 1 Step Math.Max(1, bmp.Width \ 16)
                    Dim c As Color = bmp.GetPixel(x, y)
                    If c.R <> c.G OrElse c.G <> c.B Then grey = False
                Next
            Next
            _channels = If(grey, 1, 3)
            ReDim _counts(255, _channels - 1)
            For y As Integer = 0 To bmp.Height - 1
                For x As Integer = 0 To bmp.Width - 1
                    Dim c As Color = bmp.GetPixel(x, y)
                    If grey Then
                        _counts(c.R, 0) += 1
                    Else
                        _counts(c.R, 0) += 1 : _counts(c.G, 1) += 1 : _counts(c.B, 2) += 1
                    End If
                Next
            Next
        End Sub

        Public Property SamplingCoverage As Double = 100 Implements IMcHistogram2.SamplingCoverage
        Public Property Mode As mcHistogramMode Implements IMcHistogram2.Mode
        Public Property BestFitBalance As Double
        ''' <summary>The threshold method set by SetThresholdParameters (Otsu's split is the stand-in's only one).</summary>
        Public Property ThresholdMethod As Object

        Public ReadOnly Property BinCount As Integer Implements IMcHistogram2.BinCount
            Get
                Return 256
            End Get
        End Property

        Public ReadOnly Property BinXValues(ByVal bin As Integer) As Double Implements IMcHistogram2.BinXValues
            Get
                Return bin
            End Get
        End Property

        Public ReadOnly Property Values(ByVal bin As Integer, ByVal channel As Integer) As Double Implements IMcHistogram2.Values
            Get
                Return _counts(bin, Math.Max(0, Math.Min(_channels - 1, channel)))
            End Get
        End Property

        Public ReadOnly Property Mean(ByVal channel As Integer) As Double Implements IMcHistogram2.Mean
            Get
                Dim n As Double = Enumerable.Range(0, 256).Sum(Function(b) Values(b, channel))
                Return If(n = 0, 0, Enumerable.Range(0, 256).Sum(Function(b) b * Values(b, channel)) / n)
            End Get
        End Property

        Public ReadOnly Property Min(ByVal channel As Integer) As Double Implements IMcHistogram2.Min
            Get
                Return Enumerable.Range(0, 256).FirstOrDefault(Function(b) Values(b, channel) > 0)
            End Get
        End Property

        Public ReadOnly Property Max(ByVal channel As Integer) As Double Implements IMcHistogram2.Max
            Get
                Return Enumerable.Range(0, 256).Reverse().FirstOrDefault(Function(b) Values(b, channel) > 0)
            End Get
        End Property

        Public ReadOnly Property StdDev(ByVal channel As Integer) As Double Implements IMcHistogram2.StdDev
            Get
                Dim n As Double = Enumerable.Range(0, 256).Sum(Function(b) Values(b, channel))
                If n < 2 Then Return 0
                Dim m As Double = Mean(channel)
                Return Math.Sqrt(Enumerable.Range(0, 256).Sum(Function(b) Values(b, channel) * (b - m) ^ 2) / (n - 1))
            End Get
        End Property

        ''' <summary>Otsu's threshold of a channel: the bin that best splits its intensities in two.</summary>
        Public Function OtsuThreshold(ByVal channel As Integer) As Integer
            Dim total As Double = 0, sumAll As Double = 0
            For b As Integer = 0 To 255
                total += Values(b, channel)
                sumAll += b * Values(b, channel)
            Next
            Dim wB As Double = 0, sumB As Double = 0, best As Double = -1, t As Integer = 127
            For b As Integer = 0 To 255
                wB += Values(b, channel)
                If wB = 0 OrElse wB = total Then Continue For
                sumB += b * Values(b, channel)
                Dim between As Double = wB * (total - wB) * (sumB / wB - (sumAll - sumB) / (total - wB)) ^ 2
                If between > best Then best = between : t = b
            Next
            Return t
        End Function

        ''' <summary>Ranges (channel, 0) dark and (channel, 1) bright, split at each channel's Otsu threshold.</summary>
        Public ReadOnly Property Thresholds(ByVal which As mcHistWhichThreshold) As Object Implements IMcHistogram2.Thresholds
            Get
                Dim r(_channels - 1, 1) As Range
                For c As Integer = 0 To _channels - 1
                    Dim t As Integer = OtsuThreshold(c)
                    r(c, 0) = New Range With {.Start = Min(c), .End = t}
                    r(c, 1) = New Range With {.Start = t + 1, .End = Max(c)}
                Next
                Return r
            End Get
        End Property

        ''' <summary>
        ''' The intensities at which the histogram's content, counted from the dark end, reaches
        ''' mid * (1 - BestFitBalance) and mid * (1 + BestFitBalance) percent of its pixels (the
        ''' best-fit command's Low and High percentages), as {low, high}.
        ''' </summary>
        Public Function BestFitRange(ByVal mid As Double, ByVal channel As Integer) As Object Implements IMcHistogram2.BestFitRange
            Dim total As Double = Enumerable.Range(0, 256).Sum(Function(b) Values(b, channel))
            Dim level As Func(Of Double, Double) = Function(pct)
                                                       Dim sum As Double = 0
                                                       For b As Integer = 0 To 255
                                                           sum += Values(b, channel)
                                                           If sum > 0 AndAlso sum >= total * Math.Min(100, pct) / 100 Then Return b
                                                       Next
                                                       Return 255
                                                   End Function
            Return New Double() {level(mid * (1 - BestFitBalance)), level(mid * (1 + BestFitBalance))}
        End Function

        Public Sub SetThresholdParameters(ByVal method As Object, ByVal multiplier As Object, ByVal p1 As Double, ByVal p2 As Double, ByVal p3 As Double) Implements IMcHistogram2.SetThresholdParameters
            ThresholdMethod = method
        End Sub

        Public Property Interpretation As mcInterpretation
        Public Property SampledFrame As Integer

        ''' <summary>
        ''' Counts the grey values of the frames again (or of the sampled frame of the image, within
        ''' its area of interest when it has one).
        ''' </summary>
        Public Sub Compute(Optional ByVal frames As McFrame() = Nothing)
            If frames Is Nothing Then frames = {_image.Frame(SampledFrame)}
            ReDim _counts(255, 0)
            _channels = 1
            Dim stp As Integer = Math.Max(1, CInt(Math.Sqrt(100 / Math.Max(1, SamplingCoverage))))
            For Each f As McFrame In frames
                Dim im As McImage = f.ParentImage
                Dim g As Single() = f.GrayValues()
                Dim boxes As List(Of Rectangle) = QuavoFen.IQL.Operators.ImageOperators.Aoi(im).Boxes.Where(Function(b) Not b.IsEmpty).ToList()
                If boxes.Count = 0 OrElse frames.Length > 1 Then boxes = New List(Of Rectangle) From {New Rectangle(0, 0, im.Width, im.Height)}
                For Each b As Rectangle In boxes
                    b.Intersect(New Rectangle(0, 0, im.Width, im.Height))
                    For y As Integer = b.Top To b.Bottom - 1 Step stp
                        For x As Integer = b.Left To b.Right - 1 Step stp
                            _counts(CInt(Math.Min(255, Math.Max(0, g(y * im.Width + x)))), 0) += 1
                        Next
                    Next
                Next
            Next
        End Sub


        ''' <summary>The lowest and highest grey value present {min, max}.</summary>
        Public ReadOnly Property AbsoluteRange(ByVal channel As Integer) As Object
            Get
                Return New Double() {Min(Math.Max(0, channel)), Max(Math.Max(0, channel))}
            End Get
        End Property

        ''' <summary>The means of the channels (one channel: the grey values).</summary>
        Public ReadOnly Property Mean As Object
            Get
                Return New Double() {Mean(0)}
            End Get
        End Property
    End Class
End Namespace
