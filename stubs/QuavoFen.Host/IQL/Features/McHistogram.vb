' Stand-in for the engine's histogram: grey value statistics of frames (within the image's area
' of interest), and the best-fit display range.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Features
    Public Class McHistogram
        Private ReadOnly _image As McImage
        Private _values As New List(Of Single)

        Public Sub New(ByVal image As McImage)
            _image = image
        End Sub

        Public Property Mode As mcHistogramMode
        Public Property SamplingCoverage As Double = 100
        Public Property Interpretation As mcInterpretation
        Public Property SampledFrame As Integer
        Public Property BestFitBalance As Double = 0.5

        ''' <summary>Gathers the grey values of the frames (or of the sampled frame of the image).</summary>
        Public Sub Compute(Optional ByVal frames As McFrame() = Nothing)
            If frames Is Nothing Then frames = {_image.Frame(SampledFrame)}
            _values = New List(Of Single)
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
                            _values.Add(g(y * im.Width + x))
                        Next
                    Next
                Next
            Next
        End Sub

        Public ReadOnly Property Mean(ByVal channel As Integer) As Double
            Get
                Return If(_values.Count = 0, 0, _values.Average())
            End Get
        End Property

        ''' <summary>The low and high grey values that leave 0.5% of the values outside on each side.</summary>
        Public Function BestFitRange(ByVal mean As Double, ByVal channel As Integer) As Double()
            If _values.Count = 0 Then Return New Double() {0, 255}
            Dim s As List(Of Single) = _values.OrderBy(Function(v) v).ToList()
            Return New Double() {s(CInt((s.Count - 1) * 0.005)), s(CInt((s.Count - 1) * 0.995))}
        End Function
    End Class
End Namespace
