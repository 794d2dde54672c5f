' Defines capture commands that drive a device through the capture manager: movie recording,
' cancelling acquisition, resetting devices, stepping exposure or gain, auto exposure and white
' balance. Record works in stages: PreviewExecuted settles the target file for streaming to disk,
' then Executed starts the capture, either at once or from a one-shot timer tick. Completion
' arrives later through SetRecordComplete, which sets the status to Completed and so triggers the
' window-visibility handling in StatusChanged. CancelAcquire reaches a running Record through the
' shared m_RecordCommand reference, and it reports not ready while the shared DelayCancel flag is
' set.
Option Explicit On
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager

#Region "Capture Commands"


''' <summary>
''' Runs on the UI thread and is asynchronous: Executed only starts the capture, and the command
''' stays open until SetRecordComplete marks it Completed.
''' </summary>
<ThreadingBehavior(Behavior:=ThreadAffinity.UiThread), _
Asynchronous()> Public Class Record
    Inherits CaptureCommand
    ''' <summary>
    ''' Windows Forms timer, so its Tick fires on the UI thread; it is used as a one-shot delay to
    ''' start non-fast movie captures after Executed returns.
    ''' </summary>
    Private WithEvents aTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Full stream-to-disk path chosen in PreviewExecuted and written into the device's image
    ''' directory attribute in Executed, so PreviewExecuted must run first.
    ''' </summary>
    Private m_strFilePath As String = ""
    ''' <summary>
    ''' File name part of m_strFilePath, passed to StreamInWindow when a disk stream starts.
    ''' </summary>
    Private m_strFileName As String = ""

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    <CommandParameter(), _
    System.ComponentModel.DefaultValue(True)> Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
            ' Records that the caller assigned Visible explicitly, even to its default True, which
            ' changes the image-creation flags passed to Acquire.
            _visibleSet = True
        End Set
    End Property
    Protected _visible As Boolean = True
    Protected _visibleSet As Boolean = False

    Private m_CaptureManager As McCaptureManager

    Protected _helpAlertShown As Boolean = False
    ''' <summary>
    ''' True from the start of a disk stream until StatusChanged finishes; CancelAcquire reads it
    ''' through IsStreamToDisk to pick its completion path.
    ''' </summary>
    Protected _wasStreamToDisk As Boolean = False
    ''' <summary>
    ''' Device of the running disk stream, handed to HandleStreamToDiskComplete on cancel and
    ''' cleared in SetRecordComplete.
    ''' </summary>
    Protected _streamDevice As IMcCaptureManagerDevice2 = Nothing

    Public ReadOnly Property WasPreviewOn() As Boolean
        Get
            Return _bWasPreviewOn
        End Get
    End Property
    ''' <summary>
    ''' Preview state sampled just before Acquire in the timer tick.
    ''' </summary>
    Protected _bWasPreviewOn As Boolean = False

    ''' <summary>
    ''' Validates the active device, fires the start event, then either streams to disk, schedules a
    ''' timed acquire, or acquires a fast movie; all errors end up in m_bSuccess and m_strLastError.
    ''' </summary>
    Private Sub Record_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        _wasStreamToDisk = False

        Try
            Dim CaptDevice As IMcCaptureManagerDevice2 = Nothing
            Dim CaptDeviceIndex As Integer
            ' GetCaptMgrDevice resolves the CaptureDevice index to a manager device; failing that,
            ' the command ends without touching hardware.
            If Not GetCaptMgrDevice(CaptureDevice, CaptDeviceIndex, CaptDevice) Then
                m_bSuccess = False
                m_strLastError = My.Resources.cActiveDeviceError
                Exit Sub
            End If

            If CaptDevice.CaptureDevice Is Nothing OrElse Not CType(CaptDevice.CaptureDevice, IMcCaptDevice2).IsOpen Then
                m_bSuccess = False
                m_strLastError = My.Resources.cDeviceOpenError
                Exit Sub
            End If

            CancelRegionSelection()

            Dim eType As CaptureEvents
            ' Picks the event type: fast capture with streaming gives CaptureStreamingToDisk, fast
            ' capture without streaming gives CaptureStreamingToMemory, and any non-fast capture
            ' gives CaptureRecording.
            If CaptDevice.FastMovieCapture Then
                If CaptDevice.StreamToDisk Then
                    ' While a disk stream is starting, CancelAcquire.IsReady returns False because
                    ' DelayCancel is set.
                    DelayCancel = True
                    eType = CaptureEvents.CaptureStreamingToDisk
                Else
                    eType = CaptureEvents.CaptureStreamingToMemory
                End If
            Else
                eType = CaptureEvents.CaptureRecording
            End If

            FireCaptureAcquiring(eType)

            ' A nonzero status-clear attribute on the device raises the alert before recording
            ' begins.
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrStatusClear) Then
                Dim oAttr As McCaptDevAttribute = Attribute(mcCaptAttrIDs.mcCaptAttrStatusClear)
                If Not oAttr Is Nothing AndAlso CType(oAttr, IMcCaptDevAttribute2).Value <> 0 Then
                    SetAlert(True)
                End If
            End If

            m_bSuccess = True
            m_strLastError = ""

            Dim eFlags As mcImageCreateFlags = CType(0, mcImageCreateFlags)
            ' Flags are passed when Visible is False or was assigned explicitly; an unassigned
            ' default True leaves the flags at zero.
            If Not Visible Or _visibleSet Then
                eFlags = CType(mcImageCreateFlags.mcImageCreateVisible Or mcImageCreateFlags.mcImageCreateVisibleSet, mcImageCreateFlags)
            End If
            ' Publishes this command so CancelAcquire can complete or cancel it.
            m_RecordCommand = Me

            CaptDevice.MovieCapture = True
            ' Disk streaming is handled entirely here and exits early, so the timer and fast-movie
            ' branches below never run for it.
            If CaptDevice.StreamToDisk Then
                _wasStreamToDisk = True
                _streamDevice = CaptDevice
                ' Hands the path from PreviewExecuted to the device through its image directory
                ' attribute before acquiring.
                Dim oAttr As McCaptDevAttribute = CType(CaptDevice.CaptureDevice, IMcCaptDevice2).Attributes.Item(mcCaptAttrIDs.mcCaptAttrImageDirCtl)
                If Not oAttr Is Nothing Then
                    CType(oAttr, IMcCaptDevAttribute2).Value = m_strFilePath
                End If
                m_imgS2DPreview = Nothing
                m_imgS2DPreview = CaptDevice.StreamPreviewImage
                Dim eError As mcCaptureErrorCodes = CaptDevice.AcquireToDisk(False, eFlags, m_imgS2DPreview)
                m_bSuccess = ParseErrorCode(eError, m_strLastError)
                If Not m_bSuccess Then SetAlert(False)
                ' The preview image is shown in a window only after AcquireToDisk succeeded.
                If m_bSuccess Then ' Display it, but do not let it change attributes.
                    StreamInWindow(CaptDevice, True, m_imgS2DPreview, m_strFileName)
                End If
                Exit Sub
            End If

            ' Non-fast captures are deferred 10 ms through the timer so this handler returns first
            ' and the acquire runs in a later UI message.
            If Not CaptDevice.FastMovieCapture Then
                aTimer.Interval = 10
                aTimer.Start()
            Else
                ' Clamps the frame request to what is available, e.g. 500 requested with 300
                ' available becomes 300, and pushes the clamped count to the device.
                If FastMovieFrames > NumberOfFastMovieFramesAvailable Then
                    FastMovieFrames = NumberOfFastMovieFramesAvailable
                    CaptDevice.MovieCaptureFrames = FastMovieFrames
                End If

                Dim eError As mcCaptureErrorCodes = CaptDevice.Acquire(False, eFlags)
                m_bSuccess = ParseErrorCode(eError, m_strLastError)
                If Not m_bSuccess Then SetAlert(False)
            End If

        Catch ex As System.Exception
            m_bSuccess = False
            ' Any exception fails the command with its full text as the error and clears the
            ' alert.
            m_strLastError = ex.ToString
            SetAlert(False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs before Executed and can cancel it; for disk streaming it fixes the output file,
    ''' refusing or confirming an overwrite.
    ''' </summary>
    Private Sub Record_PreviewExecuted(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted
        Dim CaptDevice As IMcCaptureManagerDevice2 = Nothing
        Dim CaptDeviceIndex As Integer
        If Not GetCaptMgrDevice(CaptureDevice, CaptDeviceIndex, CaptDevice) Then
            e.Cancel = True
            m_bSuccess = False
            m_strLastError = My.Resources.cActiveDeviceError
            Exit Sub
        End If

        If CaptDevice.StreamToDisk Then
            ' Ask for a path/filename for optical streaming to disk.
            Dim sPath As String = ""
            ' Without a prompt, or when the prompt returns an empty string, the path is built
            ' below from the device's file path and formatted image name plus ".ipraw".
            If CaptDevice.PromptForFilename Then
                sPath = DoPromptForFilename(CaptDevice, CaptDevice.StreamToDisk)
            End If

            If sPath.Length = 0 Then
                ' This may occur because of a badly-formed attribute or an uncaught error in viewer prompt.
                sPath = CaptDevice.FilePath & CaptDevice.FormattedImageName(True) & ".ipraw"
            End If

            If System.IO.File.Exists(sPath) Then
                ' Being in the application's command collection is treated as interactive use, so
                ' the user may confirm the overwrite; otherwise the command is cancelled with an
                ' error instead of prompting.
                If m_Application.Commands.Exists(Me) Then
                    Dim sMsg As String = My.Resources.cFileExistsWarning1 & vbCrLf & sPath & vbCrLf & My.Resources.cFileExistsWarning2
                    ' Answering No cancels quietly with an empty error string.
                    If Globals.MsgBox(sMsg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                        m_strLastError = ""
                        m_bSuccess = False
                        Exit Sub
                    End If
                Else
                    ' We apparently executed via a macro and not interactively!
                    e.Cancel = True
                    m_bSuccess = False
                    m_strLastError = My.Resources.cFileExistsWarning1 & vbCrLf & sPath & vbCrLf & My.Resources.cFileExistsError
                    Exit Sub
                End If
            End If
            m_strFilePath = sPath
            m_strFileName = System.IO.Path.GetFileName(sPath)
        ElseIf CaptDevice.CaptureToFile AndAlso CaptDevice.PromptForFilename Then
            ' Plain capture-to-file only prompts; the result is not stored because the device
            ' keeps its own filename.
            DoPromptForFilename(CaptDevice, False)
        End If
        e.Cancel = False
        m_bSuccess = True
        m_strLastError = ""
    End Sub

    Private Sub aTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles aTimer.Tick
        ' Stopping first makes the timer fire only once per Executed.
        aTimer.Stop()
        Dim CaptDevice As IMcCaptureManagerDevice2 = Nothing
        Dim CaptDeviceIndex As Integer
        If Not GetCaptMgrDevice(CaptureDevice, CaptDeviceIndex, CaptDevice) Then
            m_bSuccess = False
            m_strLastError = My.Resources.cActiveDeviceError
            Exit Sub
        End If
        Dim eFlags As mcImageCreateFlags = CType(0, mcImageCreateFlags)
        ' Unlike Executed, only an explicit Visible assignment sets the flags here.
        If _visibleSet Then
            eFlags = CType(mcImageCreateFlags.mcImageCreateVisible Or mcImageCreateFlags.mcImageCreateVisibleSet, mcImageCreateFlags)
        End If
        m_strLastError = ""
        _bWasPreviewOn = CType(CaptDevice.CaptureDevice, IMcCaptDevice2).IsPreviewOn
        Dim eError As mcCaptureErrorCodes = CaptDevice.Acquire(False, eFlags)
        m_bSuccess = ParseErrorCode(eError, m_strLastError)
        ' A failed acquire is reported through the capture error event as well as the error
        ' string.
        If Not m_bSuccess Then
            FireCaptureError(eError)
            SetAlert(False)
        End If
    End Sub

    ''' <summary>
    ''' On completion, shows the captured image when streaming to disk or when no window exists yet
    ''' for the output, provided there is output and Visible is True.
    ''' </summary>
    Private Sub Record_StatusChanged(ByVal sender As McCommand, ByVal e As System.EventArgs) Handles Me.StatusChanged
        If Me.Status = McCommand.TaskStatus.Completed Then
            Dim bMakeVisible As Boolean

            Dim oWin As McWindow = Application.Windows.Item(Output.Value)
            bMakeVisible = _wasStreamToDisk Or oWin Is Nothing
            If Not Output.Value Is Nothing AndAlso Visible Then
                If bMakeVisible Then
                    MakeCapturedImageVisible(CaptureDevice, Output.Value, Application, oWin)
                End If
            End If
            ' Resets the stream flag so a later cancel does not treat this finished command as
            ' still streaming.
            _wasStreamToDisk = False
            oWin = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Called when a recording ends or is cancelled; with a Nothing device the error code stays at
    ''' none, so success depends only on bIsCompleted.
    ''' </summary>
    Public Sub SetRecordComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal bIsCompleted As Boolean, ByVal Result As McImage)
        m_bSuccess = bIsCompleted
        _streamDevice = Nothing
        If bIsCompleted Then
            Dim eError As mcCaptureErrorCodes = mcCaptureErrorCodes.mcCaptErrorNone
            If Not CaptDevice Is Nothing Then
                eError = CaptDevice.CaptureErrorCode
            End If
            m_bSuccess = ParseErrorCode(eError, m_strLastError)
            If Not m_bSuccess Then
                FireCaptureError(eError)
            End If
            ' Output is assigned before Status becomes Completed so StatusChanged finds the result
            ' image and its window.
            Output.Value = Result
            SetWindowIcon(Application.Windows.Item(Output.Value), McWindow.mcIconFlags.miImage)
        Else
            m_strLastError = My.Resources.sRecordingCancelled
        End If
        ' Setting the status triggers Record_StatusChanged, which handles visibility before the
        ' done or cancelled event fires.
        Me.Status = McCommand.TaskStatus.Completed
        Dim eDone As CaptureEvents = IIf(bIsCompleted, CaptureEvents.CaptureDone, CaptureEvents.CaptureCancelled)
        FireCaptureAcquiring(eDone)
        Me.SetAlert(False)
    End Sub

    Private Delegate Sub CaptureProgressDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
    ''' <summary>
    ''' Cached delegate so progress callbacks from other threads can be marshalled with BeginInvoke.
    ''' </summary>
    Private _captureProgress As New CaptureProgressDelegate(AddressOf OnCaptureProgress)

    ''' <summary>
    ''' Progress may arrive off the UI thread; in that case it is queued to the main form's thread,
    ''' otherwise handled inline, and ignored when no application instance exists.
    ''' </summary>
    Private Sub OnCaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
        If McApplication.ThisApplication Is Nothing Then
            Exit Sub
        End If

        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            ' BeginInvoke returns at once, so the capture thread is not blocked by the UI.
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureProgress, New Object() {CaptDevice, Progress, TimeValue, FrameValue, Param})
        Else
            CaptureProgress(CaptDevice, Progress, TimeValue, FrameValue, Param)
        End If
    End Sub

    Private Sub CaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
        Me.SetAlert(False)
    End Sub

    ''' <summary>
    ''' Reads the stream flag that Executed sets and StatusChanged clears.
    ''' </summary>
    Friend Function IsStreamToDisk() As Boolean
        Return _wasStreamToDisk
    End Function

    Friend Function StreamToDiskDevice() As IMcCaptureManagerDevice2
        Return _streamDevice
    End Function
End Class

' For building commands, not associated with particular UI controls!
<ThreadingBehavior(Behavior:=ThreadAffinity.UiThread)> Public Class CancelAcquire
    Inherits CaptureBaseCommand

    ''' <summary>
    ''' Starts True with an empty error and is reset on each run; one failing device sets it False.
    ''' </summary>
    Protected m_bSuccess As Boolean
    Protected m_strLastError As String

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        m_bSuccess = True
        m_strLastError = ""
    End Sub

    ''' <summary>
    ''' Asks every device to cancel, keeps going after a failure, then ends any pending acquire or
    ''' record command.
    ''' </summary>
    Private Sub CancelAcquire_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        m_bSuccess = True
        m_strLastError = ""
        For Each oDevice As IMcCaptureManagerDevice2 In m_CaptureMgr.CaptureDevices
            If Not oDevice.CancelAcquire() Then
                m_bSuccess = False
                m_strLastError = My.Resources.sCancelError
            End If
        Next
        CancelRegionSelection()

        If Not m_AcquireCommand Is Nothing Then
            ' Free up viewer, etc
            m_AcquireCommand.SetAcquireComplete(False, Nothing)
            m_AcquireCommand = Nothing
        End If

        If Not m_RecordCommand Is Nothing Then
            ' A disk stream goes through stream completion and keeps m_RecordCommand set; other
            ' recordings are completed as cancelled and the reference is cleared.
            If m_RecordCommand.IsStreamToDisk Then
                HandleStreamToDiskComplete(m_RecordCommand.StreamToDiskDevice())
            Else
                m_RecordCommand.SetRecordComplete(Nothing, False, Nothing)
                m_RecordCommand = Nothing
            End If
        End If
    End Sub

    Public ReadOnly Property Success() As Boolean
        Get
            Return m_bSuccess
        End Get
    End Property

    Public ReadOnly Property ErrorString() As String
        Get
            Return m_strLastError
        End Get
    End Property

    Public Overrides ReadOnly Property IsReady() As Boolean
        Get
            ' Blocks cancelling while a disk stream is being set up.
            If DelayCancel Then
                Return False
            End If
            Return MyBase.IsReady
        End Get
    End Property

End Class

<ThreadingBehavior(Behavior:=ThreadAffinity.UiThread)> Public Class ResetAll
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Private Sub ResetAll_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        Try
            ' Exceptions from resetting are swallowed, so the command gives no failure signal.
            m_CaptureMgr.ResetAll()
        Catch ex As System.Exception
        End Try

    End Sub
End Class

Public Class ExposureIncrement
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Reads the exposure, adds Increment and writes it back, e.g. 10 with Increment 2.5 gives
    ''' 12.5; a negative Increment lowers it. Unsupported devices and exceptions leave it unchanged.
    ''' </summary>
    Private Sub ExposeIncrement_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        Try
            CancelRegionSelection()
            If IsSupported(CaptureDevice, mcCaptAttrIDs.mcCaptAttrAcqCtlExposure) Then
                Dim currValue As Double
                currValue = CDbl(CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrAcqCtlExposure), IMcCaptDevAttribute2).Value)
                currValue = currValue + Increment
                CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrAcqCtlExposure), IMcCaptDevAttribute2).Value = currValue
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Step added per run, default 1.0; it may be negative.
    ''' </summary>
    <CommandParameter()> Property Increment() As Double = 1.0
End Class

Public Class GainIncrement
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Same read, add and write cycle as ExposureIncrement, applied to the gain attribute.
    ''' </summary>
    Private Sub GainIncrement_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        Try
            CancelRegionSelection()
            If IsSupported(CaptureDevice, mcCaptAttrIDs.mcCaptAttrAcqCtlGain) Then
                Dim currValue As Double
                currValue = CDbl(CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrAcqCtlGain), IMcCaptDevAttribute2).Value)
                currValue = currValue + Increment
                CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrAcqCtlGain), IMcCaptDevAttribute2).Value = currValue
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Step added to the gain per run, default 1.0.
    ''' </summary>
    <CommandParameter()> Property Increment() As Double = 1.0
End Class

<ThreadingBehavior(Behavior:=ThreadAffinity.UiThread)> Public Class AutoExposure
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Private Sub AutoExposure_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        Try

            CancelRegionSelection()
            ' Sends init, run and start to the auto exposure attribute in that order, bracketed by
            ' the auto-exposing and done events; an exception midway skips the done event.
            If IsSupported(CaptureDevice, mcCaptAttrIDs.mcCaptAttrClsauto_exp_cmd) Then
                FireCaptureAcquiring(CaptureEvents.CaptureAutoExposing)
                CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrClsauto_exp_cmd), IMcCaptDevAttribute2).Value = mcCaptAutoExpCmd.mcCaptAutoExpCmdInit
                CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrClsauto_exp_cmd), IMcCaptDevAttribute2).Value = mcCaptAutoExpCmd.mcCaptAutoExpCmdRun
                CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrClsauto_exp_cmd), IMcCaptDevAttribute2).Value = mcCaptAutoExpCmd.mcCaptAutoExpCmdStart
                FireCaptureAcquiring(CaptureEvents.CaptureDone)
            End If
        Catch ex As System.Exception
        End Try

    End Sub
End Class

<ThreadingBehavior(Behavior:=ThreadAffinity.UiThread)> Public Class WhiteBalance
    Inherits CaptureBaseCommand

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        ' Region selection is off unless a caller sets the parameter.
        EnableRegionSelection = False
    End Sub

    Private Sub WhiteBalance_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Executed
        Try
            CancelRegionSelection()

            If IsSupported(CaptureDevice, mcCaptAttrIDs.mcCaptAttrClsauto_wb_cmd) Then
                ' With region selection enabled and supported, the region is picked first through
                ' PreviewRegionSelection, which is given this command to execute.
                If _EnableRegionSelection AndAlso IsSupported(CaptureDevice, mcCaptAttrIDs.mcCaptAttrFrameRegion) Then
                    ' Indirect attribute control.
                    _EnableRegionSelection = False
                    Dim oCmd As New PreviewRegionSelection
                    With oCmd
                        .DoneAfterCreation = True
                        .CaptureDevice = CaptureDevice
                        .RegionAttrID = mcCaptAttrIDs.mcCaptAttrFrameRegion
                        .BorderColor = 255
                        .BorderWidth = 5
                        .CommandToExecute = Me
                        .WarningPrompt = My.Resources.sWhiteBalRegionWarning
                        .Execute()
                    End With
                Else
                    FireCaptureAcquiring(CaptureEvents.CaptureWhiteBalancing)
                    ' Writing 1 to the auto white balance attribute triggers the balance directly.
                    CType(GetDevice(CaptureDevice).Attributes.Item(mcCaptAttrIDs.mcCaptAttrClsauto_wb_cmd), IMcCaptDevAttribute2).Value = 1
                    FireCaptureAcquiring(CaptureEvents.CaptureDone)
                End If
            End If

        Catch ex As System.Exception
        End Try
    End Sub

    <CommandParameter()> Property EnableRegionSelection() As Boolean
End Class


#End Region
