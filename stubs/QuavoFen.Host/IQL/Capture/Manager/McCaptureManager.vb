' Stand-in for the host capture manager: the capture devices (the simulated camera "Capture
' Simulation"), the first one active, and the completion events of snaps, recordings and streams.
Namespace QuavoFen.IQL.Capture.Manager
    Public Class McCaptureManager
        Public Event BeforeSnapComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        Public Event SnapComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        Public Event BeforeStreamComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
        Public Event StreamComplete(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal CaptFrames As McCaptFrames)
        Public Event TimedAcquireComplete(ByVal CaptDevice As IMcCaptureManagerDevice2)
        Public Event CaptureProgress(ByVal CaptDevice As IMcCaptureManagerDevice2, ByVal Progress As mcCaptureProgress, ByVal TimeValue As Double, ByVal FrameValue As Integer, ByVal Param As Object)

        ''' <summary>
        ''' The application's cameras (the same device objects), through a McCapture of the manager's
        ''' own: the capture add-in handles every completion of the application's McCapture itself
        ''' (it ends each snap), so the snaps and streams started by the manager are told to this one.
        ''' </summary>
        Friend WithEvents _capture As McCapture

        Public Sub New(ByVal appCapture As McCapture)
            _capture = New McCapture(appCapture)
            For Each d As McCaptDevice In _capture.Devices
                CaptureDevices.Add(New McCaptureManagerDevice(Me, d))
            Next
            If CaptureDevices.Count > 0 Then CaptureDevices(0).Information.ActiveDevice = True
        End Sub

        Public ReadOnly Property CaptureDevices As New McCaptureManagerDevices()

        ''' <summary>Sets every attribute of every device back to its default.</summary>
        Public Sub ResetAll()
            For Each d As IMcCaptureManagerDevice2 In CaptureDevices
                d.Reset()
            Next
        End Sub

        Private Function Find(ByVal d As McCaptDevice) As McCaptureManagerDevice
            For Each m As McCaptureManagerDevice In CaptureDevices
                If m.CaptureDevice Is d Then Return m
            Next
            Return Nothing
        End Function

        Private Sub OnSnap(ByVal d As McCaptDevice) Handles _capture.SnapComplete
            Find(d)?.SnapDone()
        End Sub

        Private Sub OnStreamFrame(ByVal d As McCaptDevice, ByVal f As McCaptFrame) Handles _capture.StreamFrame
            Dim m As McCaptureManagerDevice = Find(d)
            If m IsNot Nothing Then RaiseEvent CaptureProgress(m, mcCaptureProgress.mcCaptProgressFrame, 0, f.Index, Nothing)
        End Sub

        Private Sub OnStream(ByVal d As McCaptDevice, ByVal frames As McCaptFrames) Handles _capture.StreamComplete
            Find(d)?.StreamDone(frames)
        End Sub

        Private Sub OnAttribute(ByVal d As McCaptDevice, ByVal a As McCaptDevAttribute, ByVal prop As Integer) Handles _capture.AttributeChanged
            Find(d)?.AttributeChanged(a)
        End Sub

        Friend Sub RaiseSnap(ByVal m As McCaptureManagerDevice, ByVal before As Boolean)
            If before Then RaiseEvent BeforeSnapComplete(m) Else RaiseEvent SnapComplete(m)
        End Sub

        Friend Sub RaiseStream(ByVal m As McCaptureManagerDevice, ByVal frames As McCaptFrames, ByVal before As Boolean)
            If before Then RaiseEvent BeforeStreamComplete(m, frames) Else RaiseEvent StreamComplete(m, frames)
        End Sub

        Friend Sub RaiseTimed(ByVal m As McCaptureManagerDevice)
            RaiseEvent TimedAcquireComplete(m)
        End Sub
    End Class
End Namespace
