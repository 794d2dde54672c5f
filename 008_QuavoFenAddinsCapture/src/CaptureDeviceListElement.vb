''' <summary>
''' One camera of the capture device setup (CaptDeviceSetupList): the device it stands for, the
''' name the user gave it, whether the device is present now (Available) and whether the user uses
''' it (Enabled).
''' </summary>
Public Class CaptureDeviceListElement
    Public DeviceName As String = ""
    Public CameraName As String = ""
    Public Name As String = ""
    Public Available As Boolean
    Public Enabled As Boolean = True
End Class
