' Stand-in for the engine's threshold of a region container: it segments the container's image
' by intensity (a range, or an automatic bright/dark threshold by Otsu's method) and makes one
' region a connected object, outlined along its border pixels.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McThreshold
        Implements IMcThreshold
        Private ReadOnly _owner As McFeatures
        Private _range As Double() = {128, 255}

        Friend Sub New(ByVal owner As McFeatures)
            _owner = owner
        End Sub

        Public Property AutoFindPhase As mcFindPhase = mcFindPhase.mcFindPhaseBright Implements IMcThreshold.AutoFindPhase
        Public Property Interpretation As Object
        Public Property Smoothing As Integer

        ''' <summary>The histogram of the container's image.</summary>
        Public ReadOnly Property Histogram As QuavoFen.IQL.Operations.McHistogram
            Get
                Return New QuavoFen.IQL.Operations.McHistogram(_owner.Image)
            End Get
        End Property

        ''' <summary>The intensity range {low, high} (set also from a DOUBLERANGE); an index 0 or 1 reads or writes one end.</summary>
        Public Property IntensityRange(Optional ByVal index As Integer = -1) As Object Implements IMcThreshold.IntensityRange
            Get
                If index >= 0 Then Return _range(index)
                Return _range.Clone()
            End Get
            Set(ByVal value As Object)
                If index >= 0 Then
                    _range(index) = CDbl(value)
                ElseIf TypeOf value Is QuavoFen.IQL.ObjectManager.DOUBLERANGE Then
                    Dim r As QuavoFen.IQL.ObjectManager.DOUBLERANGE = CType(value, QuavoFen.IQL.ObjectManager.DOUBLERANGE)
                    _range = New Double() {r.start, r.end}
                Else
                    Dim v As Double() = CType(value, IEnumerable).Cast(Of Object)().Select(Function(x) CDbl(x)).ToArray()
                    _range = New Double() {v(0), v(v.Length - 1)}
                End If
            End Set
        End Property

        ''' <summary>Replaces the container's features with the objects of the image in the threshold.</summary>
        Public Sub Execute()
            Dim img As QuavoFen.IQL.Engine.McImage = _owner.Image
            If img Is Nothing OrElse img.FrameCount = 0 Then Throw New InvalidOperationException("The features have no image to threshold.")
            Dim bmp As Bitmap = img.Bitmaps(img.ActiveFrameIndex)
            Dim w As Integer = bmp.Width, h As Integer = bmp.Height
            Dim gray(w - 1, h - 1) As Double
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim c As Color = bmp.GetPixel(x, y)
                    gray(x, y) = 0.299 * c.R + 0.587 * c.G + 0.114 * c.B
                Next
            Next
            Dim lo As Double = _range(0), hi As Double = _range(1)
            Select Case AutoFindPhase
                Case mcFindPhase.mcFindPhaseAll
                    ' Every phase: all that is not the black background.
                    lo = 0.5 : hi = Double.MaxValue
                Case mcFindPhase.mcFindPhaseBright, mcFindPhase.mcFindPhaseDark
                    Dim t As Double = Otsu(gray)
                    If AutoFindPhase = mcFindPhase.mcFindPhaseBright Then lo = t + 1 : hi = 255 Else lo = 0 : hi = t
                    _range = New Double() {lo, hi}
            End Select
            Dim mask(w - 1, h - 1) As Boolean
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    mask(x, y) = gray(x, y) >= lo AndAlso gray(x, y) <= hi
                Next
            Next
            _owner.Reset()
            Dim eight As Boolean = _owner.OptionFlags(mcOptionFlags.moNeighborHood8) <> 0
            For Each outline As List(Of PointF) In Segmentation.Outlines(mask, eight)
                _owner.SetFeaturePoints(_owner.Count, outline)
            Next
        End Sub

        ''' <summary>Otsu's threshold of the 0-255 intensities: the value that best splits them in two.</summary>
        Private Shared Function Otsu(ByVal gray As Double(,)) As Double
            Dim hist(255) As Double
            For Each v As Double In gray
                hist(CInt(Math.Max(0, Math.Min(255, v)))) += 1
            Next
            Dim total As Double = gray.Length, sumAll As Double = 0
            For i As Integer = 0 To 255
                sumAll += i * hist(i)
            Next
            Dim wB As Double = 0, sumB As Double = 0, best As Double = -1, t As Integer = 127
            For i As Integer = 0 To 255
                wB += hist(i)
                If wB = 0 OrElse wB = total Then Continue For
                sumB += i * hist(i)
                Dim mB As Double = sumB / wB, mF As Double = (sumAll - sumB) / (total - wB)
                Dim between As Double = wB * (total - wB) * (mB - mF) ^ 2
                If between > best Then best = between : t = i
            Next
            Return t
        End Function
    End Class
End Namespace
