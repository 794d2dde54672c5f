' Stand-in for the host's IMcCaptureManagerDevices: the capture devices.
Namespace QuavoFen.IQL.Capture.Manager
    Public Interface IMcCaptureManagerDevices
        Inherits IEnumerable
    End Interface
End Namespace
