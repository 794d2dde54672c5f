' Stand-in for a capture device of the host capture manager. The one device here is the simulated
' camera "Capture Simulation": it makes frames of a moving pattern whose brightness follows the
' exposure (ms) and gain, sized by binning and the frame region, tinted by the white balance.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Capture
    Public Class McCaptDevice
        Implements IMcCaptDevice2

        Public Const FullWidth As Integer = 640
        Public Const FullHeight As Integer = 480

        Private ReadOnly _capture As McCapture
        Private _frameNumber As Integer
        Private _previewTimer As Timer
        Private _snapTimer As Timer
        Private _snapImage As McImage
        Private _snapFlags As Integer
        Private _streamTimer As Timer
        Private _streamFrames As McCaptFrames
        Private _previewWindow As Object
        Private _previewType As mcCaptPreviewWinType
        Private _previewFrames As Integer
        Private _previewStart As DateTime
        Private _previewDue As DateTime

        Friend Sub New(ByVal capture As McCapture, ByVal name As String, ByVal source As Integer)
            _capture = capture
            DevName = name
            Me.Source = source
            Settings = New McCaptSettings(Me)
            Attributes = New McCaptDevAttributes()
            With Attributes
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrDevPortName, "PortName", name, supportPvw:=False))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrExposure, "Exposure", 20.0, 0.1, 10000.0, 0.1))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrGain, "Gain", 1.0, 1.0, 10.0, 0.1))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrBinning, "Binning", New Integer() {1, 1}, New Integer() {1, 1}, New Integer() {4, 4}, 1))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrInterpretation, "ColorSpace", CInt(QuavoFen.IQL.Engine.mcInterpretation.mcInterpRGB), supportPvw:=False))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrFrameInterpretation, "Interpretation", CInt(QuavoFen.IQL.Engine.mcInterpretation.mcInterpretationRGB8), supportPvw:=False))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrBitsPerPixel, "BitDepth", 0, 0, 0, 1, New Object() {8}, New String() {"8 bit"}, False, 12))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrFrameRegion, "Region", New Integer() {0, 0, FullWidth - 1, FullHeight - 1}, New Integer() {0, 0, 0, 0}, New Integer() {FullWidth - 1, FullHeight - 1, FullWidth - 1, FullHeight - 1}, 1, supportPvw:=False))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrWhiteBalance, "WhiteBalance", New Double() {1.0, 1.0, 1.0}, New Double() {0.1, 0.1, 0.1}, New Double() {4.0, 4.0, 4.0}, 0.01, supportPvw:=False))
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrAutoExposure, "AutoExposureCalc", 0, supportPvw:=False) With {.IsCommand = True})
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrAutoExpCmd, "AutoExposure", 0, supportPvw:=False) With {.IsCommand = True})
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrWhiteBalCmd, "WhiteBalanceCmd", 0, supportPvw:=False) With {.IsCommand = True})
                .Add(New McCaptDevAttribute(Me, CType(200, mcCaptAttrIDs), "Preview FPS", 0.0, supportPvw:=False) With {.IsCommand = True})
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrShowCaptureConfigureDialog, "Configure", 0, supportPvw:=False) With {.IsCommand = True})
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrShowCaptureDialog, "Capture Options", 0, supportPvw:=False) With {.IsCommand = True})
                .Add(New McCaptDevAttribute(Me, mcCaptAttrIDs.mcCaptAttrShowOptionsDlg, "Options", 0, supportPvw:=False) With {.IsCommand = True})
            End With
        End Sub

        Public ReadOnly Property DevName As String Implements IMcCaptDevice2.DevName
        Public ReadOnly Property Source As Integer Implements IMcCaptDevice2.Source
        Public ReadOnly Property Attributes As McCaptDevAttributes Implements IMcCaptDevice2.Attributes
        Public ReadOnly Property Settings As McCaptSettings Implements IMcCaptDevice2.Settings
        Public ReadOnly Property IsOpen As Boolean Implements IMcCaptDevice2.IsOpen
        Public ReadOnly Property IsPreviewOn As Boolean Implements IMcCaptDevice2.IsPreviewOn
        Public Property SuspendPreview As mcCaptPvwSuspendCmd Implements IMcCaptDevice2.SuspendPreview
        Public Property PreviewMode As mcCaptPreviewMode Implements IMcCaptDevice2.PreviewMode
        ''' <summary>The image the live preview draws into (Nothing until a preview starts).</summary>
        Public ReadOnly Property PreviewImage As McImage
        ''' <summary>Preview frames a second since the preview started.</summary>
        Public ReadOnly Property PreviewFps As Double
            Get
                Dim secs As Double = (DateTime.Now - _previewStart).TotalSeconds
                Return If(IsPreviewOn AndAlso secs > 0, _previewFrames / secs, 0.0)
            End Get
        End Property

        ''' <summary>Frames made so far by this device.</summary>
        Public ReadOnly Property FrameCount As Integer
            Get
                Return _frameNumber
            End Get
        End Property

        Public Function SupportedPreviewModes() As Integer Implements IMcCaptDevice2.SupportedPreviewModes
            Return 1
        End Function

        Public Sub Open() Implements IMcCaptDevice2.Open
            _IsOpen = True
        End Sub

        Public Sub Close() Implements IMcCaptDevice2.Close
            EndPreview()
            StopTimer(_snapTimer)
            StopTimer(_streamTimer)
            _IsOpen = False
        End Sub

        ''' <summary>An acquired image joins the engine's images and shows in a new document window of the application (its default view: McImageView is a capture-preview view).</summary>
        Private Shared Sub ShowNewImage(ByVal img As McImage)
            McEngine.Instance.Images.Add(img)
            Dim app As QuavoFen.IQL.Application.McApplication = QuavoFen.IQL.Application.McApplication.ThisApplication
            If app IsNot Nothing Then app.Windows.Add(app.Controllers.CreateDocumentView(img, ""))
        End Sub

        ''' <summary>A device that belongs to no capture manager (its values only).</summary>
        Public Sub New()
            Me.New(Nothing, "", 0)
        End Sub

        Public Function IsSupported(ByVal id As Object) As McTriState Implements IMcCaptDevice2.IsSupported
            Return Attributes.IsSupported(id)
        End Function

        Friend Sub OnAttributeChanged(ByVal attr As McCaptDevAttribute, ByVal prop As mcCaptDevAttributeProp)
            If _capture IsNot Nothing Then _capture.OnAttributeChanged(Me, attr, CInt(prop))
            ' The command attributes run when they are set to a command (not 0).
            If prop <> mcCaptDevAttributeProp.mcCaptDevAttributePropValue Then Return
            If (attr.AttrID = mcCaptAttrIDs.mcCaptAttrAutoExpCmd OrElse attr.AttrID = mcCaptAttrIDs.mcCaptAttrAutoExposure) AndAlso CInt(attr.Value) <> 0 Then AutoExpose()
            If attr.AttrID = mcCaptAttrIDs.mcCaptAttrWhiteBalCmd AndAlso CInt(attr.Value) <> 0 Then WhiteBalance()
            If (attr.AttrID = mcCaptAttrIDs.mcCaptAttrShowCaptureConfigureDialog OrElse attr.AttrID = mcCaptAttrIDs.mcCaptAttrShowCaptureDialog OrElse attr.AttrID = mcCaptAttrIDs.mcCaptAttrShowOptionsDlg) AndAlso CInt(attr.Value) <> 0 Then ShowDriverDialog(attr.Name)
        End Sub

        Private Function Num(ByVal id As mcCaptAttrIDs, ByVal preview As Boolean) As Double
            Dim a As McCaptDevAttribute = Attributes(id)
            Return CDbl(If(preview, a.PvwValue, a.Value))
        End Function

        ''' <summary>Exposure in ms of the preview or acquisition values.</summary>
        Private Function ExposureMs(ByVal preview As Boolean) As Integer
            Return Math.Max(1, CInt(Num(mcCaptAttrIDs.mcCaptAttrExposure, preview)))
        End Function

        ''' <summary>
        ''' One frame of the region (left, top, right, bottom, inclusive) at the binning: a diagonal
        ''' wave pattern moving one step per frame, level = pattern x exposure/20 ms x gain.
        ''' </summary>
        Public Function MakeFrame(ByVal preview As Boolean) As McImage
            Dim binAttr As McCaptDevAttribute = Attributes(mcCaptAttrIDs.mcCaptAttrBinning)
            Dim bins As Integer() = CType(If(preview, binAttr.PvwValue, binAttr.Value), Integer())
            Dim binX As Integer = Math.Max(1, bins(0)), binY As Integer = Math.Max(1, bins(1))
            Dim region As Integer() = CType(Attributes(mcCaptAttrIDs.mcCaptAttrFrameRegion).Value, Integer())
            Dim wb As Double() = CType(Attributes(mcCaptAttrIDs.mcCaptAttrWhiteBalance).Value, Double())
            Dim scale As Double = Num(mcCaptAttrIDs.mcCaptAttrExposure, preview) / 20.0 * Num(mcCaptAttrIDs.mcCaptAttrGain, preview)
            Dim w As Integer = Math.Max(1, (region(2) - region(0) + 1) \ binX), h As Integer = Math.Max(1, (region(3) - region(1) + 1) \ binY)
            Dim phase As Integer = _frameNumber * 8
            _frameNumber += 1
            Dim bmp As New Bitmap(w, h, PixelFormat.Format24bppRgb)
            Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, bmp.PixelFormat)
            Dim row(data.Stride - 1) As Byte
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim fx As Integer = region(0) + x * binX, fy As Integer = region(1) + y * binY
                    Dim p As Double = 0.5 + 0.4 * Math.Sin((fx + fy + phase) / 24.0)
                    Dim v As Double = p * 200.0 * scale
                    row(x * 3) = ToByte(v * wb(2))
                    row(x * 3 + 1) = ToByte(v * wb(1))
                    row(x * 3 + 2) = ToByte(v * wb(0))
                Next
                Runtime.InteropServices.Marshal.Copy(row, 0, data.Scan0 + y * data.Stride, data.Stride)
            Next
            bmp.UnlockBits(data)
            Dim img As New McImage(DevName, bmp)
            bmp.Dispose()
            Return img
        End Function

        ''' <summary>The mean red, green and blue levels of a frame.</summary>
        Private Function MeanLevels(ByVal img As McImage) As Double()
            Dim b As Bitmap = img.Bitmaps(0)
            Dim sum(2) As Double, n As Integer = 0
            For y As Integer = 0 To b.Height - 1 Step Math.Max(1, b.Height \ 32)
                For x As Integer = 0 To b.Width - 1
                    Dim c As Color = b.GetPixel(x, y)
                    sum(0) += c.R : sum(1) += c.G : sum(2) += c.B
                    n += 1
                Next
            Next
            Return New Double() {sum(0) / n, sum(1) / n, sum(2) / n}
        End Function

        ''' <summary>
        ''' Auto exposure: the exposure that brings the mean level of a frame to mid grey (128),
        ''' measured again until it is there (a clipped frame reads darker than it is exposed).
        ''' </summary>
        Private Sub AutoExpose()
            Dim exposure As McCaptDevAttribute = Attributes(mcCaptAttrIDs.mcCaptAttrExposure)
            For i As Integer = 1 To 10
                Dim level As Double = MeanLevels(MakeFrame(False))(1)
                If Math.Abs(level - 128.0) < 2.0 Then Exit For
                exposure.Value = CDbl(exposure.Value) * 128.0 / Math.Max(1.0, level)
            Next
        End Sub

        ''' <summary>White balance: gains that make the mean red and blue levels of a frame equal the green one.</summary>
        Private Sub WhiteBalance()
            Dim m As Double() = MeanLevels(MakeFrame(False))
            Dim wbAttr As McCaptDevAttribute = Attributes(mcCaptAttrIDs.mcCaptAttrWhiteBalance)
            Dim wb As Double() = CType(wbAttr.Value, Double())
            wbAttr.Value = New Double() {wb(0) * m(1) / Math.Max(1.0, m(0)), wb(1), wb(2) * m(1) / Math.Max(1.0, m(2))}
        End Sub

        Private Shared Function ToByte(ByVal v As Double) As Byte
            Return CByte(Math.Max(0.0, Math.Min(255.0, v)))
        End Function

        Private Shared Sub StopTimer(ByRef t As Timer)
            If t Is Nothing Then Return
            t.Stop()
            t.Dispose()
            t = Nothing
        End Sub

        Private Function StartTimer(ByVal interval As Integer, ByVal tick As Action) As Timer
            Dim t As New Timer With {.Interval = Math.Max(1, interval)}
            AddHandler t.Tick, Sub() tick()
            t.Start()
            Return t
        End Function

        ''' <summary>Starts the live preview: a frame at the preview values every exposure time (at least 30 ms), into PreviewImage, which tells of it (ImageChanged).</summary>
        Public Sub BeginPreview(ByVal PreviewWindow As Object, ByVal PreviewType As Object) Implements IMcCaptDevice2.BeginPreview
            If Not IsOpen Then Throw New InvalidOperationException(DevName & " is not open")
            _capture.OnBeforePreview(Me, PreviewWindow, CType(CInt(If(PreviewType, 0)), mcCaptPreviewWinType))
            _PreviewImage = MakeFrame(True)
            Dim view As QuavoFen.IQL.Display.Viewer.McView = TryCast(PreviewWindow, QuavoFen.IQL.Display.Viewer.McView)
            If view IsNot Nothing Then
                If view.ImageToDisplay IsNot Nothing Then _PreviewImage = view.ImageToDisplay Else view.SetImageToDisplay(_PreviewImage)
            End If
            _IsPreviewOn = True
            _previewWindow = PreviewWindow
            _previewType = CType(CInt(If(PreviewType, 0)), mcCaptPreviewWinType)
            _previewFrames = 0
            _previewStart = DateTime.Now
            _previewTimer = StartTimer(Math.Max(30, ExposureMs(True)), AddressOf PreviewTick)
        End Sub

        ''' <summary>A preview frame. The timer then waits for the message queue to be idle (Application.Idle) and for the rest of the interval, so frames slower than the interval never keep the queue busy.</summary>
        Private Sub PreviewTick()
            _previewTimer.Stop()
            _previewDue = DateTime.Now.AddMilliseconds(Math.Max(30, ExposureMs(True)))
            AddHandler System.Windows.Forms.Application.Idle, AddressOf PreviewIdle
            If SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSuspendCmdDraw OrElse SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSnapShot Then Return
            _PreviewImage.Bitmaps(0) = MakeFrame(True).Bitmaps(0)
            _PreviewImage.Frame(0).Date = DateTime.UtcNow
            _PreviewImage.SignalImageChanged(0)
            _previewFrames += 1
            Attributes("Preview FPS").Value = PreviewFps
        End Sub

        Private Sub PreviewIdle(ByVal sender As Object, ByVal e As EventArgs)
            RemoveHandler System.Windows.Forms.Application.Idle, AddressOf PreviewIdle
            _previewTimer.Interval = Math.Max(1, CInt((_previewDue - DateTime.Now).TotalMilliseconds))
            _previewTimer.Start()
        End Sub

        Public Sub EndPreview() Implements IMcCaptDevice2.EndPreview
            RemoveHandler System.Windows.Forms.Application.Idle, AddressOf PreviewIdle
            StopTimer(_previewTimer)
            If Not _IsPreviewOn Then Return
            _IsPreviewOn = False
            Attributes("Preview FPS").Value = 0.0
            _capture.OnAfterPreview(Me, _previewWindow, _previewType)
        End Sub

        ''' <summary>
        ''' Starts a snap: after the exposure time the frame is made and SnapComplete is raised; EndSnap
        ''' hands the image over, shown in a new window when the flags are 0 (other flags: frames
        ''' for a sequence that the caller builds).
        ''' </summary>
        Public Sub BeginSnap(Optional ByVal ImageFlags As Object = Nothing, Optional ByVal Param As Object = Nothing) Implements IMcCaptDevice2.BeginSnap
            BeginSnap(_capture, ImageFlags, Param)
        End Sub

        ''' <summary>A snap of the camera whose end capture (the capture manager that started it) is told of.</summary>
        Friend Sub BeginSnap(ByVal capture As McCapture, ByVal ImageFlags As Object, ByVal Param As Object)
            If Not IsOpen Then Throw New InvalidOperationException(DevName & " is not open")
            StopTimer(_snapTimer)
            _snapImage = Nothing
            _snapFlags = CInt(If(ImageFlags, 0))
            _snapTimer = StartTimer(ExposureMs(False), Sub()
                                                           StopTimer(_snapTimer)
                                                           _snapImage = MakeFrame(False)
                                                           capture.OnSnapComplete(Me)
                                                       End Sub)
        End Sub

        Public Function EndSnap(ByVal bAbort As Boolean, Optional ByRef bTurnPreviewBack As Boolean = False) As McImage Implements IMcCaptDevice2.EndSnap
            StopTimer(_snapTimer)
            bTurnPreviewBack = IsPreviewOn
            Dim img As McImage = If(bAbort, Nothing, _snapImage)
            _snapImage = Nothing
            If img IsNot Nothing AndAlso _snapFlags = 0 Then ShowNewImage(img)
            Return img
        End Function

        Public Function CreateFrames(ByVal FrameType As mcCaptFrameType, ByVal Flags As Integer, ByVal NumFrames As Integer, Optional ByVal Param As Object = Nothing) As McCaptFrames Implements IMcCaptDevice2.CreateFrames
            Return New McCaptFrames(FrameType, NumFrames)
        End Function

        ''' <summary>Starts a stream: one frame per exposure time into the buffer (StreamFrame each), StreamComplete when it is full.</summary>
        Public Sub BeginStream(ByVal Frames As McCaptFrames, Optional ByVal ImageFlags As Object = Nothing, Optional ByVal Param As Object = Nothing) Implements IMcCaptDevice2.BeginStream
            BeginStream(_capture, Frames)
        End Sub

        ''' <summary>A stream of the camera whose frames and end capture (the capture manager that started it) is told of.</summary>
        Friend Sub BeginStream(ByVal capture As McCapture, ByVal Frames As McCaptFrames)
            If Not IsOpen Then Throw New InvalidOperationException(DevName & " is not open")
            StopTimer(_streamTimer)
            _streamFrames = Frames
            _streamTimer = StartTimer(ExposureMs(False), Sub() StreamTick(capture))
        End Sub

        ''' <summary>A snap or stream of the camera runs, whichever capture manager started it.</summary>
        Friend ReadOnly Property IsAcquiring As Boolean
            Get
                Return _snapTimer IsNot Nothing OrElse _streamTimer IsNot Nothing
            End Get
        End Property

        Private Sub StreamTick(ByVal capture As McCapture)
            Dim frames As McCaptFrames = _streamFrames
            If frames Is Nothing Then Return
            Dim f As New McCaptFrame(frames.Count, MakeFrame(False))
            frames.Add(f)
            capture.OnStreamFrame(Me, f)
            If frames.Count >= frames.Requested Then
                StopTimer(_streamTimer)
                capture.OnStreamComplete(Me, frames)
            End If
        End Sub

        ''' <summary>Ends a stream: the captured frames as one image of several frames (Nothing when aborted or empty).</summary>
        Public Function EndStream(ByVal Frames As McCaptFrames, ByVal bAbort As Boolean, Optional ByRef bTurnPreviewBack As Boolean = False) As McImage Implements IMcCaptDevice2.EndStream
            StopTimer(_streamTimer)
            _streamFrames = Nothing
            bTurnPreviewBack = IsPreviewOn
            If bAbort OrElse Frames Is Nothing OrElse Frames.Count = 0 Then Return Nothing
            Dim img As McImage = Frames(0).Image
            For i As Integer = 1 To Frames.Count - 1
                img.Bitmaps.Add(Frames(i).Image.Bitmaps(0))
            Next
            ShowNewImage(img)
            Return img
        End Function

        ''' <summary>How many frames of the kind the device's buffer holds for a fast stream.</summary>
        Public Function NumAvailFrames(ByVal frameType As mcCaptFrameType) As Integer
            Return 100
        End Function

        ''' <summary>The driver's own dialog (configure, capture options): the camera's exposure and gain, written on OK.</summary>
        Private Sub ShowDriverDialog(ByVal title As String)
            Dim ids As mcCaptAttrIDs() = {mcCaptAttrIDs.mcCaptAttrExposure, mcCaptAttrIDs.mcCaptAttrGain}
            Using dlg As New Form With {.Text = DevName & " - " & title, .FormBorderStyle = FormBorderStyle.FixedDialog, .ClientSize = New Size(260, 40 + 30 * ids.Length), .ShowInTaskbar = False}
                Dim edits As New List(Of NumericUpDown)
                For i As Integer = 0 To ids.Length - 1
                    Dim a As McCaptDevAttribute = Attributes(ids(i))
                    dlg.Controls.Add(New Label With {.Text = a.Name, .Location = New Point(10, 12 + 30 * i), .AutoSize = True})
                    Dim edit As New NumericUpDown With {.Name = a.Name, .DecimalPlaces = 1, .Minimum = CDec(a.Min), .Maximum = CDec(a.Max), .Value = CDec(a.Value), .Location = New Point(100, 10 + 30 * i), .Width = 150}
                    dlg.Controls.Add(edit)
                    edits.Add(edit)
                Next
                Dim ok As New Button With {.Name = "OK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(90, 10 + 30 * ids.Length)}
                Dim cancel As New Button With {.Name = "Cancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(175, 10 + 30 * ids.Length)}
                dlg.Controls.AddRange(New Control() {ok, cancel})
                dlg.AcceptButton = ok
                dlg.CancelButton = cancel
                If dlg.ShowDialog() <> DialogResult.OK Then Return
                For i As Integer = 0 To ids.Length - 1
                    Attributes(ids(i)).Value = CDbl(edits(i).Value)
                Next
            End Using
        End Sub
    End Class
End Namespace
