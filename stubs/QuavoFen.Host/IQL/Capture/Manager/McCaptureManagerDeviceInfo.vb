' Stand-in for the host's McCaptureManagerDeviceInfo: the names of a capture device and whether it is the active one.
Namespace QuavoFen.IQL.Capture.Manager
    Public Class McCaptureManagerDeviceInfo
        Public Property DeviceName As String = ""
        Public Property ExtendedName As String = ""
        Public Property ActiveDevice As Boolean
    End Class
End Namespace
