Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptTrigger

    ''' <summary>
    ''' Binds the section to a device: False (hidden) without a device or a Trigger attribute; otherwise it keeps the context, builds the controls and follows the device's attribute changes.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False
        If mcCaptDevice.Attributes.IsSupported("Trigger") <> 1 Then Return False
        If m_Capture IsNot Nothing Then RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_App = mcApplication
        m_CaptControls = mcCaptureAddIn
        m_Capture = mcApplication.Capture
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = mcCaptDevice.Attributes
        m_TriggerAttrID = CType(m_CaptAttrs("Trigger"), IMcCaptDevAttribute2).AttrID
        InitControls()
        AddHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Return True
    End Function

End Class
