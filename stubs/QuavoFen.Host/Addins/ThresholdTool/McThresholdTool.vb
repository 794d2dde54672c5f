' Stand-in for the host's ThresholdTool add-in: the intensity range tool of the count/size panel.
' It keeps the segmentation classes (intensity ranges) of each image; AutoThreshold sets one class
' from Otsu's threshold of the image (dark or bright objects); its window sets the first class's range.
Namespace QuavoFen.Addins.ThresholdTool
    Public Class McThresholdTool
        Public Shared ReadOnly Property Instance As New McThresholdTool()

        Private ReadOnly _data As New Dictionary(Of QuavoFen.IQL.Engine.McImage, SegmentationData)

        ''' <summary>Whether the tool's panel shows.</summary>
        Public Property Visible As Boolean

        Friend Sub SetClasses(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal classes As List(Of SegmentationClass))
            _data(image) = New SegmentationData With {.Classes = New List(Of SegmentationClass)(classes)}
        End Sub

        ''' <summary>The classes of the image (create: make one of the range 128-255 when it has none).</summary>
        Public Function GetSegmentationData(ByVal image As QuavoFen.IQL.Engine.McImage, Optional ByVal create As Boolean = False) As SegmentationData
            Dim d As SegmentationData = Nothing
            If image Is Nothing Then Return Nothing
            If Not _data.TryGetValue(image, d) AndAlso create Then
                d = New SegmentationData()
                d.Classes.Add(New SegmentationClass("Class 1", System.Drawing.Color.Red, {128, 255}))
                _data(image) = d
            End If
            Return d
        End Function

        ''' <summary>How the image's intensities are read.</summary>
        Public Function Interpretation(ByVal image As QuavoFen.IQL.Engine.McImage) As QuavoFen.IQL.Engine.mcInterpretation
            Dim d As SegmentationData = GetSegmentationData(image)
            Return If(d Is Nothing, CType(0, QuavoFen.IQL.Engine.mcInterpretation), d.Interpretation)
        End Function

        ''' <summary>The intensity range of the image's first class {low, high} (Nothing when it has none).</summary>
        Public Function Thresholds(ByVal image As QuavoFen.IQL.Engine.McImage) As Object
            Dim d As SegmentationData = GetSegmentationData(image)
            If d Is Nothing OrElse d.Classes.Count = 0 Then Return Nothing
            Return d.Classes(0).Thresholds
        End Function

        ''' <summary>Sets the image's class to the range above (bright) or below (dark) Otsu's threshold.</summary>
        Public Sub AutoThreshold(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal darkObjects As Boolean, Optional ByVal update As Boolean = True)
            If image Is Nothing Then Return
            Dim t As Integer = New QuavoFen.IQL.Operations.McHistogram(image).OtsuThreshold(0)
            Dim range As Double() = If(darkObjects, New Double() {0, t}, New Double() {t + 1, 255})
            Dim d As SegmentationData = GetSegmentationData(image, True)
            d.Classes(0).Thresholds = range
            If _window IsNot Nothing AndAlso _window.Visible AndAlso image Is _image Then ShowRange()
        End Sub

        Private _window As System.Windows.Forms.Form

        ''' <summary>The tool's window, shown without taking the activation from the image window.</summary>
        Private Class ToolWindow
            Inherits System.Windows.Forms.Form
            Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
                Get
                    Return True
                End Get
            End Property
        End Class
        Private _image As QuavoFen.IQL.Engine.McImage

        ''' <summary>Shows the tool's window: the low and high end (Low, High) of the active image's first range, which the user sets.</summary>
        Public Sub Show(Optional ByVal style As Object = Nothing)
            Visible = True
            _image = QuavoFen.IQL.Application.McApplication.ThisApplication.ActiveImage
            If _window Is Nothing OrElse _window.IsDisposed Then
                _window = New ToolWindow With {.Text = "Threshold", .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False, .ClientSize = New System.Drawing.Size(200, 60)}
                AddHandler QuavoFen.IQL.Application.McApplication.ThisApplication.Shutdown, AddressOf Hide
                For Each name As String In {"Low", "High"}
                    Dim box As New System.Windows.Forms.NumericUpDown With {.Name = name, .Maximum = 65535, .Left = If(name = "Low", 10, 105), .Top = 20, .Width = 85}
                    AddHandler box.ValueChanged, Sub() GetSegmentationData(_image, True).Classes(0).Thresholds = {CDbl(CType(_window.Controls("Low"), System.Windows.Forms.NumericUpDown).Value), CDbl(CType(_window.Controls("High"), System.Windows.Forms.NumericUpDown).Value)}
                    _window.Controls.Add(box)
                Next
            End If
            ShowRange()
            _window.Show()
        End Sub

        Private Sub ShowRange()
            Dim range As Double() = GetSegmentationData(_image, True).Classes(0).Thresholds
            CType(_window.Controls("Low"), System.Windows.Forms.NumericUpDown).Value = CDec(range(0))
            CType(_window.Controls("High"), System.Windows.Forms.NumericUpDown).Value = CDec(range(range.Length - 1))
        End Sub

        Public Sub Hide()
            Visible = False
            If _window IsNot Nothing Then _window.Close()
        End Sub

        ''' <summary>Writes the image's ranges to settings ("Thresholds" = low;high|...).</summary>
        Public Sub Save(ByVal settings As Object, ByVal image As QuavoFen.IQL.Engine.McImage)
            Dim d As SegmentationData = GetSegmentationData(image)
            If d Is Nothing Then Return
            settings.Set("Thresholds", String.Join("|", d.Classes.Select(Function(c) String.Join(";", c.Thresholds.Select(Function(v) v.ToString(Globalization.CultureInfo.InvariantCulture))))))
        End Sub

        ''' <summary>Reads the ranges Save wrote into the image's classes.</summary>
        Public Sub Load(ByVal settings As Object, ByVal image As QuavoFen.IQL.Engine.McImage)
            Dim text As String = CStr(settings.Get("Thresholds", ""))
            If String.IsNullOrEmpty(text) OrElse image Is Nothing Then Return
            Dim d As New SegmentationData()
            Dim i As Integer = 1
            For Each part As String In text.Split("|"c)
                d.Classes.Add(New SegmentationClass("Class " & i, System.Drawing.Color.Red, part.Split(";"c).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()))
                i += 1
            Next
            _data(image) = d
        End Sub

        ''' <summary>Raised when the tool's mode (bright, dark or manual ranges) changes.</summary>
        Public Event ThresholdModeChanged(ByVal mode As QuavoFen.IQL.Features.mcFindPhase)

        ''' <summary>The low and high end of the image's first class range (0 and 255 when it has none).</summary>
        Public Function ThresholdStart(ByVal image As QuavoFen.IQL.Engine.McImage) As Double
            Dim t As Double() = TryCast(Thresholds(image), Double())
            Return If(t Is Nothing, 0, t(0))
        End Function

        Public Function ThresholdEnd(ByVal image As QuavoFen.IQL.Engine.McImage) As Double
            Dim t As Double() = TryCast(Thresholds(image), Double())
            Return If(t Is Nothing, 255, t(t.Length - 1))
        End Function
    End Class
End Namespace
