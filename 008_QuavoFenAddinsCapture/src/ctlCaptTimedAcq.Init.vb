Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptTimedAcq

    ''' <summary>
    ''' Binds the time-lapse section to a device: False (hidden) without a device; otherwise it keeps the context, builds the controls from the add-in's time-lapse settings and follows the device's attribute changes.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False

        If m_Capture IsNot Nothing Then RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_CaptControls = mcCaptureAddIn
        m_Capture = mcApplication.Capture
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = mcCaptDevice.Attributes

        InitControls()
        RefreshControls()
        m_bIgnoreCaptAttrEvents = False
        AddHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Return True
    End Function

End Class
