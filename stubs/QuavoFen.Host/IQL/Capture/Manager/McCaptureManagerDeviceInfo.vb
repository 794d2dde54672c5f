' Stand-in for the host capture manager's information about one device: names, state and the last captured image.
Namespace QuavoFen.IQL.Capture.Manager
    Public Class McCaptureManagerDeviceInfo
        Private ReadOnly _device As McCaptureManagerDevice

        Friend Sub New(ByVal device As McCaptureManagerDevice)
            _device = device
        End Sub

        Public Property ActiveDevice As Boolean
        Public ReadOnly Property DeviceName As String
            Get
                Return _device.CaptureDevice.DevName
            End Get
        End Property
        Public ReadOnly Property CameraName As String
            Get
                Return _device.CaptureDevice.DevName
            End Get
        End Property
        Public ReadOnly Property ExtendedName As String
            Get
                Return _device.CaptureDevice.DevName & " (" & _device.CaptureDevice.Source & ")"
            End Get
        End Property
        Public ReadOnly Property StatusCode As mcCaptureStatusCodes
            Get
                Return _device.Status
            End Get
        End Property
        ''' <summary>The image of the last snap or recording, until the completion handler clears it.</summary>
        Public Property SnapImage As QuavoFen.IQL.Engine.McImage
    End Class
End Namespace
