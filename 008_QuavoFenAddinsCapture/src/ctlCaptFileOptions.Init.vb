Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptFileOptions

    ''' <summary>
    ''' Binds the file section to a device: False (hidden) without a device; otherwise it keeps the context, fills the controls from the add-in's file settings and follows the device's attribute changes.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False

        If m_App IsNot Nothing Then RemoveHandler m_App.Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_App = mcApplication
        m_CaptControls = mcCaptureAddIn
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = mcCaptDevice.Attributes
        m_ColorSpaceAttrID = mcCaptAttrIDs.mcCaptAttrInterpretation
        m_BitsPerChanAttrID = mcCaptAttrIDs.mcCaptAttrBitsPerPixel

        InitCaptFileControls()
        AddHandler m_App.Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Return True
    End Function

    ''' <summary>Stops following the device when the section goes away.</summary>
    Private Sub ctlCaptMainControl_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        If m_App IsNot Nothing Then RemoveHandler m_App.Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
    End Sub

End Class
