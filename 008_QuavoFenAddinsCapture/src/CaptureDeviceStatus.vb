''' <summary>
''' One acquisition in progress (m_AcquiringCaptDevices): its device, whether it still runs, and the
''' snap image it gave.
''' </summary>
Public Class CaptureDeviceStatus
    Public CaptDevice As QuavoFen.IQL.Capture.McCaptDevice
    Public bStatusFlag As Boolean
    Public iStatusCode As Integer
    Public bSyncCapture As Boolean
    Public iListIndex As Integer
    Public iInfoIndex As Integer
    Public SnapImage As QuavoFen.IQL.Engine.McImage
End Class
