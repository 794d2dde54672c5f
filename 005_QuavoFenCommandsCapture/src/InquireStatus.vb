' Reports the current state of the selected capture device as a CaptureStatus value. When the
' device cannot be resolved, the output is NotInitialized. Otherwise the manager device's status
' code is mapped onto the enum, starting from Idle. Any code that the Select does not list stays
' Idle. Both movie recording and movie streaming are reported as RecordingMovie.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture.Manager

<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.UIThread)> _
Public Class InquireStatus
    Inherits OneOutputCommand(Of InquireStatus.CaptureStatus)


    <CommandParameter()> _
    Public Property CaptureDevice() As Object

    ''' <summary>
    ''' Device states as this command reports them. NotInitialized means only that the device lookup
    ''' failed or gave Nothing.
    ''' </summary>
    Public Enum CaptureStatus
        NotInitialized
        Idle
        Previewing
        PreviewingAndAcquiring
        Acquiring
        RecordingMovie
    End Enum
    Public Sub New()
        Me.New(Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.CaptureDevice = -1
    End Sub
    Private Sub InquireStatus_Executed(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles Me.Executed
        Dim CaptMgrDevice As IMcCaptureManagerDevice2 = Nothing
        Dim CaptDevice As Integer

        If Not GetCaptMgrDevice(Me.CaptureDevice, CaptDevice, CaptMgrDevice) Or _
            CaptMgrDevice Is Nothing Then
            Me.Output.Value = CaptureStatus.NotInitialized
            Return
        End If
        ' Idle is set before the Select, so an idle code, or any code not listed below, leaves the
        ' output as Idle.
        Me.Output.Value = CaptureStatus.Idle
        Select Case CaptMgrDevice.Information.StatusCode
            Case mcCaptureStatusCodes.mccscCaptureIsIdle
                Return
            Case mcCaptureStatusCodes.mccscCapturePreviewing
                Me.Output.Value = CaptureStatus.Previewing
            Case mcCaptureStatusCodes.mccscCapturePreviewingAndAcquiring
                Me.Output.Value = CaptureStatus.PreviewingAndAcquiring
            Case mcCaptureStatusCodes.mccscAcquiring
                Me.Output.Value = CaptureStatus.Acquiring
            Case mcCaptureStatusCodes.mccscRecordingMovie
                Me.Output.Value = CaptureStatus.RecordingMovie
            ' Streaming has no enum member of its own and is reported the same way as recording.
            Case mcCaptureStatusCodes.mccscStreamingMovie
                Me.Output.Value = CaptureStatus.RecordingMovie
        End Select
    End Sub
End Class
