Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptCustom

    ''' <summary>
    ''' Binds the section to a device with camera-specific attributes: False (hidden) when it has none of them; otherwise it keeps the context, builds the controls and follows the device's attribute changes.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False
        Dim bOK As Boolean = False
        For Each sName As String In New String() {"ShutterOpenDelay", "ShutterCloseDelay", "ReadOutPort", "SpeedTableEntry", "PMode", "ClearMode", "ClearCycles", "ShutterOpenMode", "ShutterMode", "ShutterState", "Temperature", "ReadoutSpeed", "Cooler", "Blackout", "HighSensitivityMode", "SyncB", "FilterExposure", "IntensifierGain", "FanControl", "WS Acceleration", "FlipHorizontal", "FlipVertical", "Image File Path"}
            If mcCaptDevice.Attributes.IsSupported(sName) = 1 Then bOK = True
        Next
        If Not bOK Then Return False
        If m_Capture IsNot Nothing Then RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_App = mcApplication
        m_CaptControls = mcCaptureAddIn
        m_Capture = mcApplication.Capture
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = mcCaptDevice.Attributes
        InitControls()
        AddHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Return True
    End Function

End Class
