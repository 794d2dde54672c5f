' Stand-in for the host's IMcCaptureManagerDevices: the capture devices.
Namespace QuavoFen.IQL.Capture.Manager
    Public Interface IMcCaptureManagerDevices
        Inherits IEnumerable
        Property ActiveDevice As IMcCaptureManagerDevice2
        Default ReadOnly Property Item(ByVal index As Integer) As IMcCaptureManagerDevice2
    End Interface
End Namespace
