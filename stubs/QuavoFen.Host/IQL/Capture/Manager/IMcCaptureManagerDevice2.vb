' Stand-in for the host's IMcCaptureManagerDevice2: a capture device.
Namespace QuavoFen.IQL.Capture.Manager
    Public Interface IMcCaptureManagerDevice2
        ReadOnly Property Information As McCaptureManagerDeviceInfo
    End Interface
End Namespace
