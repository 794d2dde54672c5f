' Stand-in for the host capture manager's interface.
Namespace QuavoFen.IQL.Capture
    Public Interface IMcCapture
        ReadOnly Property Devices As McCaptDevices
        ReadOnly Property ActiveDevice As McCaptDevice
        Function [Select](ByVal DevName As String, Optional ByVal Source As Integer = 0) As McCaptDevice
    End Interface
End Namespace
