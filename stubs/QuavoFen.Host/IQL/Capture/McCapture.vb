' Stand-in for the host capture manager: the devices (one simulated camera, "Capture Simulation"),
' the active one, and the device events raised for all devices.
Namespace QuavoFen.IQL.Capture
    Public Class McCapture
        Implements IMcCapture

        Public Const SimulationDeviceName As String = "Capture Simulation"

        Public Event SnapComplete(ByVal CaptDevice As McCaptDevice)
        Public Event StreamFrame(ByVal CaptDevice As McCaptDevice, ByVal CaptFrame As McCaptFrame)
        Public Event StreamComplete(ByVal CaptDevice As McCaptDevice, ByVal CaptFrames As McCaptFrames)
        Public Event BeforePreview(ByVal CaptDevice As McCaptDevice, ByVal PreviewWindow As Object, ByVal PreviewType As mcCaptPreviewWinType)
        Public Event AfterPreview(ByVal CaptDevice As McCaptDevice, ByVal PreviewWindow As Object, ByVal PreviewType As mcCaptPreviewWinType)
        Public Event AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)

        Private _active As McCaptDevice

        Public Sub New()
            Devices = New McCaptDevices()
            Devices.Add(New McCaptDevice(Me, SimulationDeviceName, 0))
        End Sub

        ''' <summary>Another capture manager of the cameras of twin: the same devices (one camera each), telling only of the snaps and streams started through it.</summary>
        Friend Sub New(ByVal twin As McCapture)
            Devices = twin.Devices
        End Sub

        Public ReadOnly Property Devices As McCaptDevices Implements IMcCapture.Devices

        ''' <summary>
        ''' The device chosen last (it opens when it is selected). Before one is chosen: the simulated
        ''' camera once simulation is on (setting ("QuavoFen.Addins.Capture", "Global") EnableSimulation),
        ''' else Nothing, as no camera is connected.
        ''' </summary>
        Public ReadOnly Property ActiveDevice As McCaptDevice Implements IMcCapture.ActiveDevice
            Get
                If _active Is Nothing AndAlso QuavoFen.IQL.Application.McApplication.ThisApplication IsNot Nothing AndAlso
                    CBool(QuavoFen.IQL.Application.McApplication.ThisApplication.Settings("QuavoFen.Addins.Capture", "Global").Get("EnableSimulation", False)) Then Return Devices(0)
                Return _active
            End Get
        End Property

        ''' <summary>Opens the device of this name and source and makes it the active one.</summary>
        Public Function [Select](ByVal DevName As String, Optional ByVal Source As Integer = 0) As McCaptDevice Implements IMcCapture.Select
            Dim d As McCaptDevice = Devices.Cast(Of McCaptDevice).FirstOrDefault(Function(x) x.DevName = DevName AndAlso x.Source = Source)
            If d Is Nothing Then Throw New ArgumentException("No capture device " & DevName)
            If Not d.IsOpen Then d.Open()
            _active = d
            Return d
        End Function

        Friend Sub OnSnapComplete(ByVal d As McCaptDevice)
            RaiseEvent SnapComplete(d)
        End Sub

        Friend Sub OnStreamFrame(ByVal d As McCaptDevice, ByVal f As McCaptFrame)
            RaiseEvent StreamFrame(d, f)
        End Sub

        Friend Sub OnStreamComplete(ByVal d As McCaptDevice, ByVal f As McCaptFrames)
            RaiseEvent StreamComplete(d, f)
        End Sub

        Friend Sub OnBeforePreview(ByVal d As McCaptDevice, ByVal w As Object, ByVal t As mcCaptPreviewWinType)
            RaiseEvent BeforePreview(d, w, t)
        End Sub

        Friend Sub OnAfterPreview(ByVal d As McCaptDevice, ByVal w As Object, ByVal t As mcCaptPreviewWinType)
            RaiseEvent AfterPreview(d, w, t)
        End Sub

        Friend Sub OnAttributeChanged(ByVal d As McCaptDevice, ByVal a As McCaptDevAttribute, ByVal prop As Integer)
            RaiseEvent AttributeChanged(d, a, prop)
        End Sub
    End Class
End Namespace
