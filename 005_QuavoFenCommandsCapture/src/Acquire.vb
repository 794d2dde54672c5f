' Takes a single snapshot from the current capture device and reports the result through the
' command's Output, m_bSuccess and m_strLastError. The Executed handler checks the device, raises
' the alert if thresholding is on, fires CaptureSnap and then starts the acquire; it does not wait
' for the image. The image arrives later through SetAcquireComplete. That method stores the image,
' marks the command Completed and fires the done or cancelled event. The StatusChanged handler
' then opens a window for the image if none shows it yet.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Operations

''' <summary>
''' Asynchronous and tied to the UI thread, since Executed only starts the acquire and Completed is
''' set later in SetAcquireComplete.
''' </summary>
<AsynchronousAttribute(), _
ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.UIThread)> _
Public Class Acquire
    Inherits CaptureCommand

#Region " Constructor "
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Each failure path sets m_bSuccess to False and a message, then returns before any event is
    ''' fired or the alert is touched.
    ''' </summary>
    Private Sub Acquire_Executed(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles Me.Executed
        Dim CaptMgrDevice As IMcCaptureManagerDevice2 = Nothing

        Dim err As mcCaptureErrorCodes
        Dim CaptDevice As Integer

        Try
            CaptMgrDevice = Nothing

            ' GetCaptMgrDevice resolves CaptureDevice to an index and a manager device; False
            ' means no usable active device.
            If Not GetCaptMgrDevice(Me.CaptureDevice, CaptDevice, CaptMgrDevice) Then
                Me.m_bSuccess = False
                Me.m_strLastError = My.Resources.Resources.cActiveDeviceError
                Return
            End If

            If CaptMgrDevice.CaptureDevice Is Nothing OrElse _
               Not CaptMgrDevice.CaptureDevice.IsOpen Then
                Me.m_bSuccess = False
                Me.m_strLastError = My.Resources.Resources.cDeviceOpenError
                Return
            End If

            CancelRegionSelection()

            ' A non-zero threshold-enabled value raises the alert before the snap; it is lowered
            ' on failure here or in SetAcquireComplete.
            If IsSupported(-1, mcCaptAttrIDs.mccafThresholdEnabled) Then
                Dim att As McCaptDevAttribute = Attribute(mcCaptAttrIDs.mccafThresholdEnabled)
                If Not att Is Nothing Then
                    If att.Value <> 0 Then SetAlert(True)
                End If
            End If
            FireCaptureAcquiring(CaptureEvents.CaptureSnap)

            ' Success is assumed once the checks pass, so m_bSuccess and m_strLastError only
            ' change again if the filename prompt or the acquire reports otherwise.
            m_bSuccess = True
            m_strLastError = ""
            ' The filename prompt appears only when the device both captures to file and asks for
            ' a name.
            If CaptMgrDevice.CaptureToFile AndAlso _
               CaptMgrDevice.PromptForFilename Then
                DoPromptForFilename(CaptMgrDevice, False)
            End If

            ' This command is stored in m_AcquireCommand before the acquire starts, and movie
            ' capture is switched off so the call makes a snapshot.
            m_AcquireCommand = Me
            CaptMgrDevice.MovieCapture = False
            err = CaptMgrDevice.Acquire(False, mcImageCreateFlags.mcicfHoldPixelData + mcImageCreateFlags.mcicfHoldSeparators, Nothing)

            ' ParseErrorCode turns the device code into the success flag and fills m_strLastError.
            m_bSuccess = ParseErrorCode(err, m_strLastError)
            If Not m_bSuccess Then SetAlert(False)
        Catch ex As Exception
            m_bSuccess = False
            ' ToString keeps the exception type and stack trace in the error text, not only the
            ' message.
            m_strLastError = ex.ToString()
            SetAlert(False)
        End Try
    End Sub

    Private Sub Acquire_StatusChanged(ByVal sender As IQL.Application.McCommand, _
                                      ByVal e As System.EventArgs) Handles Me.StatusChanged
        ' The window lookup returns Nothing when no window holds the image, so a finished snap is
        ' shown at most once this way.
        If (Me.Status = McCommand.TaskStatus.Completed AndAlso _
            Not Output.Value Is Nothing AndAlso _
            Visible AndAlso Me.Application.Windows.Item(Output.Value, -1) Is Nothing) Then
            Common.MakeCapturedImageVisible(CaptureDevice, Output.Value, Application, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' On cancel, Output keeps its old value and only the cancelled message is set; in both cases
    ''' the status becomes Completed and the alert is lowered.
    ''' </summary>
    Public Sub SetAcquireComplete(ByVal bIsCompleted As Boolean, ByVal Result As McImage)
        m_bSuccess = bIsCompleted
        If bIsCompleted Then
            Output.Value = Result
        Else
            m_strLastError = My.Resources.Resources.sSnapCancelled
        End If
        Me.Status = McCommand.TaskStatus.Completed
        FireCaptureAcquiring(IIf(bIsCompleted, CaptureEvents.CaptureDone, CaptureEvents.CaptureCancelled))

        SetAlert(False)
    End Sub

#End Region

    Private m_dlgTrigger As frmInputTrigger = Nothing
    Private m_CaptureManager As McCaptureManager = Nothing
    ''' <summary>
    ''' Its signature matches CaptureProgress, so BeginInvoke can re-post the callback arguments
    ''' unchanged.
    ''' </summary>
    Private Delegate Sub CaptureProgressDelegate(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
    Private _captureProgress As New CaptureProgressDelegate(AddressOf OnCaptureProgress)
    ''' <summary>
    ''' Called off the UI thread, it queues itself asynchronously onto the main form's thread;
    ''' called on it, it runs CaptureProgress directly. It does nothing when no application exists.
    ''' </summary>
    Private Sub OnCaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
        If McApplication.ThisApplication Is Nothing Then Exit Sub

        If McApplication.ThisApplication.MainForm.InvokeRequired Then
            McApplication.ThisApplication.MainForm.BeginInvoke(_captureProgress, CaptDevice, Progress, TimeValue, FrameValue, Param)
        Else
            CaptureProgress(CaptDevice, Progress, TimeValue, FrameValue, Param)
        End If
    End Sub
    ''' <summary>
    ''' The only action taken on a progress report is lowering the alert.
    ''' </summary>
    Private Sub CaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)
        SetAlert(False)
    End Sub
End Class
