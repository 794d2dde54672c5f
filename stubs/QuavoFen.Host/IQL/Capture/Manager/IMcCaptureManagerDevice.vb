' Stand-in for the host capture manager's device interface (first version): the device and its information.
Namespace QuavoFen.IQL.Capture.Manager
    Public Interface IMcCaptureManagerDevice
        ReadOnly Property CaptureDevice As McCaptDevice
        ReadOnly Property Information As McCaptureManagerDeviceInfo
    End Interface
End Namespace
