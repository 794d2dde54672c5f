''' <summary>
''' One entry of the add-in's device list (GetCurrentDeviceInfo): the device's index and names as
''' the user interface shows them, and whether it is the active and an open device.
''' </summary>
Public Class CaptureDeviceInfo
    Public DeviceIndex As Integer
    Public DeviceName As String = ""
    Public CameraName As String = ""
    Public ExtendedName As String = ""
    Public SourceNum As Integer
    Public ActiveDevice As Boolean
    Public ListIndex As Integer
    Public DeviceOpen As Boolean
End Class
