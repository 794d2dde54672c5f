' Stand-in for the host capture manager's device list interface.
Namespace QuavoFen.IQL.Capture
    Public Interface IMcCaptureDevices
        Inherits IEnumerable
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(ByVal index As Object) As McCaptDevice
    End Interface
End Namespace
