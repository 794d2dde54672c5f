Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine

''' <summary>
''' The capture object and the device choice: InitializeCapture takes the application's capture
''' manager and joins the device and window events; OpenDevice opens a device and can make it the
''' active one; DestroyPreviewOverlay drops the overlay GetPreviewOverlay made; BackupOverlays keeps
''' the preview's measurements for RestoreOverlays.
''' </summary>
Partial Public Class McAddInCaptureControls

    Private m_bAppEventsJoined As Boolean

    Public Sub InitializeCapture() Implements IMcAddInCaptureControls.InitializeCapture
        If m_App Is Nothing Then Return
        m_Capture = CType(m_App, McApplication).Capture
        AddHandler m_Capture.SnapComplete, AddressOf CaptDevice_SnapComplete
        JoinStreamAndWindowEvents()
        GetCurrentDeviceInfo()
    End Sub

    ''' <summary>
    ''' Joins the stream, preview and window events to their handlers (McAddInCaptureControls.7.vb,
    ''' in McAddInCaptureControls.Events.vb).
    ''' </summary>
    Partial Private Sub JoinStreamAndWindowEvents()
    End Sub

    Public Function OpenDevice(ByVal CaptDevice As Object, ByVal bMakeActiveDevice As Boolean) As Boolean Implements IMcAddInCaptureControls.OpenDevice
        Dim iDevIndex As Integer
        Dim CaptDevInfo As New CaptureDeviceInfo
        Dim Dev As New McCaptDevice

        If m_Capture Is Nothing Then
            InitializeCapture()
            If m_Capture Is Nothing Then Return False
        End If
        GetCurrentDeviceInfo()
        If Not GetCaptDevice(CaptDevice, iDevIndex, CaptDevInfo, Dev) Then Return False

        If Not CType(Dev, IMcCaptDevice2).IsOpen Then CType(Dev, IMcCaptDevice2).Open()
        CaptDevInfo.DeviceOpen = True
        If bMakeActiveDevice Then
            CType(m_Capture, IMcCapture).Select(Dev.DevName, Dev.Source)
            m_CaptDevice = Dev
            m_iActiveCaptDeviceIndex = iDevIndex
            m_bActiveCaptDevOpen = True
            GetCurrentDeviceInfo()
            m_DeviceInfoList(iDevIndex).DeviceOpen = True
        End If

        UpdateCommands()
        Return True
    End Function

    Public Function SetActiveDevice(ByVal CaptDevice As Object) As Boolean Implements IMcAddInCaptureControls.SetActiveDevice
        Return OpenDevice(CaptDevice, True)
    End Function

    Public Sub DestroyPreviewOverlay(ByVal CaptDevice As Object) Implements IMcAddInCaptureControls.DestroyPreviewOverlay
        If m_OvlPrevAOI Is Nothing Then Return
        m_OvlPrevAOI.Views.RemoveAll()
        m_OvlPrevAOI = Nothing
    End Sub

    Private Sub BackupOverlays(ByVal image As McImage)
        If image Is Nothing Then Exit Sub
        m_PreviewBackup.ImageSize = New System.Drawing.Size(image.Width, image.Height)
        m_PreviewBackup.MeasurementsXML = image.MeasurementsData.GetMeasurementsXMLString()
    End Sub

End Class
