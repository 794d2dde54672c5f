' Stand-in for one device of the host capture manager: it drives the capture device (the simulated
' camera) for preview, snaps (waiting for the hardware trigger when it is enabled), movies (timed
' or fast, into memory) and streams to disk (a raw file),
' keeps the capture options, the automatic image names and the settings files, and carries out the
' auto-exposure and white-balance commands written to the device's attributes.
Imports System.Drawing
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Capture.Manager
    Public Class McCaptureManagerDevice
        Implements IMcCaptureManagerDevice2

        Private Enum Work
            None
            Snap
            Movie
            TimedMovie
            Disk
        End Enum

        Private ReadOnly _manager As McCaptureManager
        Private _work As Work = Work.None
        Private _frames As McCaptFrames
        Private _diskFile As String
        Private _counter As Integer
        Private _previewView As McView
        Private _overlay As McGraphOverlayEx
        Private _error As mcCaptureErrorCodes

        Friend Sub New(ByVal manager As McCaptureManager, ByVal device As McCaptDevice)
            _manager = manager
            CaptureDevice = device
            Information = New McCaptureManagerDeviceInfo(Me)
            device.Attributes.Add(New McCaptDevAttribute(device, mcCaptAttrIDs.mcCaptAttrImageDirCtl, "StreamFilePath", "", supportPvw:=False))
            device.Attributes.Add(New McCaptDevAttribute(device, mcCaptAttrIDs.mcCaptAttrDeviceS2DFilename, "StreamFileName", "", supportPvw:=False))
            device.Attributes.Add(New McCaptDevAttribute(device, mcCaptAttrIDs.mccafThresholdEnabled, "TriggerEnabled", 0, supportPvw:=False))
            FilePath = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "QuavoFenCapture") & System.IO.Path.DirectorySeparatorChar
            SettingsPath = FilePath
        End Sub

        Public ReadOnly Property CaptureDevice As McCaptDevice Implements IMcCaptureManagerDevice.CaptureDevice
        Public ReadOnly Property Information As McCaptureManagerDeviceInfo Implements IMcCaptureManagerDevice.Information

        Friend ReadOnly Property Status As mcCaptureStatusCodes
            Get
                ' A snap or stream of the camera that another caller (part 008) started is an acquisition too.
                Dim work As Work = If(_work = Work.None AndAlso CaptureDevice.IsAcquiring, Work.Snap, _work)
                If CaptureDevice.IsPreviewOn AndAlso work <> Work.None Then Return mcCaptureStatusCodes.mccscCapturePreviewingAndAcquiring
                If CaptureDevice.IsPreviewOn Then Return mcCaptureStatusCodes.mccscCapturePreviewing
                Select Case work
                    Case Work.Snap : Return mcCaptureStatusCodes.mccscAcquiring
                    Case Work.Movie, Work.TimedMovie : Return mcCaptureStatusCodes.mccscRecordingMovie
                    Case Work.Disk : Return mcCaptureStatusCodes.mccscStreamingMovie
                End Select
                Return mcCaptureStatusCodes.mccscCaptureIsIdle
            End Get
        End Property

        Public Sub Open() Implements IMcCaptureManagerDevice2.Open
            CaptureDevice.Open()
        End Sub

        Public Sub Close() Implements IMcCaptureManagerDevice2.Close
            CancelAcquire()
            CaptureDevice.Close()
        End Sub

        Public Sub Reset() Implements IMcCaptureManagerDevice2.Reset
            CaptureDevice.Attributes.ResetToDefault()
        End Sub

        ''' <summary>Starts the live preview into the view (its image becomes the device's preview image), or stops it.</summary>
        Public Sub Preview(ByVal bPreviewOn As Boolean, ByVal View As McView, ByVal WinType As mcCaptPreviewWinType, ByRef ErrorCode As mcCaptureErrorCodes) Implements IMcCaptureManagerDevice2.Preview
            ErrorCode = mcCaptureErrorCodes.mcCaptErrorNone
            If Not bPreviewOn Then
                CaptureDevice.EndPreview()
                Return
            End If
            If Not CaptureDevice.IsOpen Then
                ErrorCode = mcCaptureErrorCodes.mcCaptErrorActiveDevice
                Return
            End If
            If Not CaptureDevice.IsPreviewOn Then CaptureDevice.BeginPreview(View, WinType)
            _previewView = View
            If View IsNot Nothing Then
                CaptureDevice.PreviewImage.Name = "Preview " & CaptureDevice.DevName
                If View.ImageToDisplay IsNot CaptureDevice.PreviewImage Then View.ImageToDisplay = CaptureDevice.PreviewImage
            End If
        End Sub

        Public ReadOnly Property PreviewView As McView Implements IMcCaptureManagerDevice2.PreviewView
            Get
                Return _previewView
            End Get
        End Property

        Public Sub ReleasePreviewView() Implements IMcCaptureManagerDevice2.ReleasePreviewView
            _previewView = Nothing
        End Sub

        ''' <summary>Starts a snap, or with MovieCapture a movie of MovieCaptureFrames frames (fast: streamed; else timed).</summary>
        Public Function Acquire(ByVal bWait As Boolean, ByVal Flags As mcImageCreateFlags, Optional ByVal Param As Object = Nothing) As mcCaptureErrorCodes Implements IMcCaptureManagerDevice2.Acquire
            If Not CaptureDevice.IsOpen Then Return SetError(mcCaptureErrorCodes.mcCaptErrorActiveDevice)
            If _work <> Work.None Then Return SetError(mcCaptureErrorCodes.mcCaptErrorAcquireInit)
            _error = mcCaptureErrorCodes.mcCaptErrorNone
            If MovieCapture Then
                _work = If(FastMovieCapture, Work.Movie, Work.TimedMovie)
                _frames = CaptureDevice.CreateFrames(mcCaptFrameType.mcCaptFrameTypeCaptured, 0, Math.Max(1, MovieCaptureFrames))
                CaptureDevice.BeginStream(_manager._capture, _frames)
            Else
                _work = Work.Snap
                If CInt(CaptureDevice.Attributes(mcCaptAttrIDs.mccafThresholdEnabled).Value) <> 0 Then
                    _waitingSnap = Tuple.Create(Flags, Param)
                Else
                    CaptureDevice.BeginSnap(_manager._capture, Flags, Param)
                End If
            End If
            If bWait Then WaitIdle()
            Return _error
        End Function

        ''' <summary>Streams MovieCaptureFrames frames to the raw file named by the stream file path attribute (or an automatic name).</summary>
        Public Function AcquireToDisk(ByVal bWait As Boolean, ByVal Flags As mcImageCreateFlags, ByVal PreviewImage As McImage) As mcCaptureErrorCodes Implements IMcCaptureManagerDevice2.AcquireToDisk
            If Not CaptureDevice.IsOpen Then Return SetError(mcCaptureErrorCodes.mcCaptErrorActiveDevice)
            If _work <> Work.None Then Return SetError(mcCaptureErrorCodes.mcCaptErrorAcquireInit)
            _error = mcCaptureErrorCodes.mcCaptErrorNone
            _diskFile = CStr(CaptureDevice.Attributes(mcCaptAttrIDs.mcCaptAttrImageDirCtl).Value)
            If String.IsNullOrEmpty(_diskFile) Then _diskFile = FilePath & FormattedImageName(True) & ".ipraw"
            _work = Work.Disk
            _frames = CaptureDevice.CreateFrames(mcCaptFrameType.mcCaptFrameTypeCaptured, 0, Math.Max(1, MovieCaptureFrames))
            CaptureDevice.BeginStream(_manager._capture, _frames)
            If bWait Then WaitIdle()
            Return _error
        End Function

        Private Sub WaitIdle()
            Dim until As Date = Now.AddSeconds(30)
            While _work <> Work.None AndAlso Now < until
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(1)
            End While
        End Sub

        Private Function SetError(ByVal e As mcCaptureErrorCodes) As mcCaptureErrorCodes
            _error = e
            Return e
        End Function

        ''' <summary>An image that shows the frames of a stream to disk while it runs.</summary>
        Public ReadOnly Property StreamPreviewImage As McImage Implements IMcCaptureManagerDevice2.StreamPreviewImage
            Get
                Dim img As McImage = CaptureDevice.MakeFrame(False)
                img.Name = "Stream " & CaptureDevice.DevName
                Return img
            End Get
        End Property

        Private Function NewImageName() As String
            _counter += 1
            Return "Acquire " & _counter.ToString("0000")
        End Function

        Friend Sub SnapDone()
            If _work <> Work.Snap Then Return
            _manager.RaiseSnap(Me, True)
            Dim img As McImage = CaptureDevice.EndSnap(False)
            _work = Work.None
            If img IsNot Nothing Then
                img.Name = NewImageName()
                SaveToFile(img)
            End If
            Information.SnapImage = img
            _manager.RaiseSnap(Me, False)
        End Sub

        Friend Sub StreamDone(ByVal frames As McCaptFrames)
            If frames IsNot _frames Then Return
            Dim work As Work = _work
            Select Case work
                Case Work.Disk
                    Dim bitmaps As New List(Of Bitmap)
                    For Each f As McCaptFrame In frames
                        bitmaps.Add(f.Image.Bitmaps(0))
                    Next
                    Try
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_diskFile))
                        QuavoFen.IQL.Application.McRawStream.Write(_diskFile, bitmaps)
                        CaptureDevice.Attributes(mcCaptAttrIDs.mcCaptAttrDeviceS2DFilename).Value = _diskFile
                    Catch ex As System.IO.IOException
                        _error = mcCaptureErrorCodes.mcCaptErrorFileWrite
                    End Try
                    CaptureDevice.EndStream(frames, True)
                    _work = Work.None
                    _manager.RaiseStream(Me, frames, True)
                    _manager.RaiseStream(Me, frames, False)
                Case Work.Movie, Work.TimedMovie
                    If work = Work.Movie Then _manager.RaiseStream(Me, frames, True)
                    Dim img As McImage = CaptureDevice.EndStream(frames, False)
                    _work = Work.None
                    If img IsNot Nothing Then
                        img.Name = NewImageName()
                        SaveToFile(img)
                    End If
                    Information.SnapImage = img
                    If work = Work.Movie Then _manager.RaiseStream(Me, frames, False) Else _manager.RaiseTimed(Me)
            End Select
        End Sub

        ''' <summary>With CaptureToFile, saves the image under the prompted name or FilePath and the automatic name.</summary>
        Private Sub SaveToFile(ByVal img As McImage)
            If Not CaptureToFile Then Return
            Dim file As String = If(PromptForFilename AndAlso Not String.IsNullOrEmpty(PromptFilename), PromptFilename, FilePath & img.Name & "." & FileFormat)
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(file))
            img.Bitmaps(0).Save(file, If(FileFormat.StartsWith("tif"), Imaging.ImageFormat.Tiff, Imaging.ImageFormat.Png))
        End Sub

        ''' <summary>Stops a running snap, movie or stream of the camera (nothing completes), or else its live preview.</summary>
        Public Function CancelAcquire() As Boolean Implements IMcCaptureManagerDevice2.CancelAcquire
            Select Case _work
                Case Work.Snap
                    If _waitingSnap Is Nothing Then CaptureDevice.EndSnap(True)
                    _waitingSnap = Nothing
                Case Work.Movie, Work.TimedMovie, Work.Disk : CaptureDevice.EndStream(_frames, True)
                Case Else
                    If Not CaptureDevice.IsAcquiring Then CaptureDevice.EndPreview() : Return True
                    CaptureDevice.EndSnap(True)
                    CaptureDevice.EndStream(Nothing, True)
            End Select
            _work = Work.None
            _frames = Nothing
            _error = mcCaptureErrorCodes.mcCaptErrorCancelled
            Return True
        End Function

        Public Function OpenFile(ByVal FileName As String) As Boolean Implements IMcCaptureManagerDevice2.OpenFile
            Try
                CaptureDevice.Settings.Load(FileName)
                Return True
            Catch ex As Exception When TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is System.Xml.XmlException OrElse TypeOf ex Is UnauthorizedAccessException
                _error = mcCaptureErrorCodes.mcCaptErrorFileRead
                Return False
            End Try
        End Function

        Public Function SaveFile(ByVal FileName As String) As Boolean Implements IMcCaptureManagerDevice2.SaveFile
            Try
                CaptureDevice.Settings.Save(FileName)
                Return True
            Catch ex As Exception When TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
                _error = mcCaptureErrorCodes.mcCaptErrorFileWrite
                Return False
            End Try
        End Function

        Public Property SettingsPath As String Implements IMcCaptureManagerDevice2.SettingsPath
        Public Property SettingsFilename As String = "LastCapture.icqs" Implements IMcCaptureManagerDevice2.SettingsFilename

        ''' <summary>The automatic name of the next image ("Acquire 0001"); without bFileFormat only the prefix.</summary>
        Public Function FormattedImageName(ByVal bFileFormat As Boolean) As String Implements IMcCaptureManagerDevice2.FormattedImageName
            Return If(bFileFormat, "Acquire " & (_counter + 1).ToString("0000"), "Acquire")
        End Function

        ''' <summary>The parts of the automatic name: their labels, or their values for the next image.</summary>
        Public Function AutoNameFormatTable(ByVal GetLabels As Boolean) As Object Implements IMcCaptureManagerDevice2.AutoNameFormatTable
            If GetLabels Then Return New String() {"Prefix", "Counter"}
            Return New String() {"Acquire", (_counter + 1).ToString("0000")}
        End Function

        ''' <summary>The graphic overlay drawn over the preview (made once, until destroyed).</summary>
        Public Function CreatePreviewOverlay() As Object Implements IMcCaptureManagerDevice2.CreatePreviewOverlay
            If _overlay Is Nothing Then _overlay = New McGraphOverlayEx()
            If _previewView IsNot Nothing AndAlso _overlay.Views.Count = 0 Then _overlay.Views.Add(_previewView)
            Return _overlay
        End Function

        Public Sub DestroyPreviewOverlay() Implements IMcCaptureManagerDevice2.DestroyPreviewOverlay
            If _overlay Is Nothing Then Return
            _overlay.Views.RemoveAll()
            _overlay = Nothing
        End Sub

        Public Property CaptureToFile As Boolean Implements IMcCaptureManagerDevice2.CaptureToFile
        Public Property PromptForFilename As Boolean Implements IMcCaptureManagerDevice2.PromptForFilename
        Public Property PromptFilename As String = "" Implements IMcCaptureManagerDevice2.PromptFilename
        Public Property StreamToDisk As Boolean Implements IMcCaptureManagerDevice2.StreamToDisk
        Public Property FastMovieCapture As Boolean Implements IMcCaptureManagerDevice2.FastMovieCapture
        Public Property MovieCapture As Boolean Implements IMcCaptureManagerDevice2.MovieCapture
        Public Property MovieCaptureFrames As Integer = 10 Implements IMcCaptureManagerDevice2.MovieCaptureFrames
        Public Property FilePath As String Implements IMcCaptureManagerDevice2.FilePath
        Public Property FileFormat As String = "tif" Implements IMcCaptureManagerDevice2.FileFormat

        ''' <summary>How many full frames the frame memory (256 MB) holds.</summary>
        Public ReadOnly Property FastMovieFramesAvailable As Integer Implements IMcCaptureManagerDevice2.FastMovieFramesAvailable
            Get
                Return CInt((256L * 1024 * 1024) \ (McCaptDevice.FullWidth * McCaptDevice.FullHeight * 3))
            End Get
        End Property

        Public ReadOnly Property CaptureErrorCode As mcCaptureErrorCodes Implements IMcCaptureManagerDevice2.CaptureErrorCode
            Get
                Return _error
            End Get
        End Property

        ''' <summary>Carries out the commands written to the device: auto exposure (start) and white balance.</summary>
        Friend Sub AttributeChanged(ByVal a As McCaptDevAttribute)
            If a.AttrID = mcCaptAttrIDs.mcCaptAttrAutoExpCmd AndAlso CInt(a.Value) = mcCaptAutoExpCmd.mcCaptAutoExpCmdStart Then
                AutoExpose()
            ElseIf a.AttrID = mcCaptAttrIDs.mcCaptAttrWhiteBalCmd AndAlso CInt(a.Value) = 1 Then
                BalanceWhite()
            End If
        End Sub

        Private Shared Function Means(ByVal bmp As Bitmap) As Double()
            Dim sums(2) As Double, n As Integer = 0
            For y As Integer = 0 To bmp.Height - 1 Step 4
                For x As Integer = 0 To bmp.Width - 1 Step 4
                    Dim c As Color = bmp.GetPixel(x, y)
                    sums(0) += c.R
                    sums(1) += c.G
                    sums(2) += c.B
                    n += 1
                Next
            Next
            Return sums.Select(Function(s) s / Math.Max(1, n)).ToArray()
        End Function

        ''' <summary>Measures a frame and scales the exposure so that its mean level comes to mid-grey (128).</summary>
        Private Sub AutoExpose()
            Dim m As Double() = Means(CaptureDevice.MakeFrame(False).Bitmaps(0))
            Dim mean As Double = m.Average()
            If mean <= 0 Then Return
            Dim exposure As McCaptDevAttribute = CaptureDevice.Attributes(mcCaptAttrIDs.mcCaptAttrExposure)
            Dim value As Double = CDbl(exposure.Value) * 128.0 / mean
            exposure.Value = value
            exposure.PvwValue = value
        End Sub

        ''' <summary>Measures a frame and sets the white balance so that red, green and blue have the same mean.</summary>
        Private Sub BalanceWhite()
            Dim wb As McCaptDevAttribute = CaptureDevice.Attributes(mcCaptAttrIDs.mcCaptAttrWhiteBalance)
            Dim factors As Double() = CType(wb.Value, Double())
            Dim m As Double() = Means(CaptureDevice.MakeFrame(False).Bitmaps(0))
            Dim grey As Double = m.Average()
            For i As Integer = 0 To 2
                If m(i) > 0 Then factors(i) = factors(i) * grey / m(i)
            Next
            wb.Value = factors
        End Sub

        ''' <summary>A snap that waits for the hardware trigger (its flags and parameter).</summary>
        Private _waitingSnap As Tuple(Of mcImageCreateFlags, Object)

        ''' <summary>The hardware trigger: a snap that waits for it (trigger enabled) starts now.</summary>
        Public Sub Trigger()
            If _waitingSnap Is Nothing Then Return
            Dim w As Tuple(Of mcImageCreateFlags, Object) = _waitingSnap
            _waitingSnap = Nothing
            CaptureDevice.BeginSnap(_manager._capture, w.Item1, w.Item2)
        End Sub
        Public Property StreamPreviewToolbar As IMcCaptStreamDiskToolbar Implements IMcCaptureManagerDevice2.StreamPreviewToolbar
    End Class
End Namespace
