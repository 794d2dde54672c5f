Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptEasyEMBlock

    ''' <summary>
    ''' Binds the block to a device's Easy EM switch and EM gain: False when Easy EM is not
    ''' supported. Otherwise it keeps the context, binds the gain slider group to the EM gain
    ''' attribute, shows the switch state and follows the device's attribute changes.
    ''' </summary>
    Public Function Initialize(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCapture As McCapture,
                               ByVal mcCaptDevice As McCaptDevice, ByVal mcCaptAttrs As McCaptDevAttributes, ByVal EasyEMAttrID As Integer,
                               ByVal EMGainAttrID As Integer, ByVal bPreview As Boolean, ByVal sValueType As String, ByVal iArrayIndex As Integer,
                               ByVal Image As System.Drawing.Image, ByVal bCustomized As Boolean) As Boolean
        If mcCaptAttrs Is Nothing OrElse mcCaptAttrs.IsSupported(EasyEMAttrID) <> 1 Then Return False

        If m_Capture IsNot Nothing Then RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_App = mcApplication
        m_CaptControls = mcCaptureAddIn
        m_Capture = mcCapture
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = mcCaptAttrs
        m_EasyEMAttrID = CType(EasyEMAttrID, mcCaptAttrIDs)
        m_EMGainAttrID = CType(EMGainAttrID, mcCaptAttrIDs)
        m_bPreview = bPreview
        m_bSupportPvw = CType(mcCaptAttrs(EasyEMAttrID), IMcCaptDevAttribute2).SupportPvw

        sldEMGain.Initialize(mcApplication, mcCaptureAddIn, mcCapture, mcCaptDevice, mcCaptAttrs, EMGainAttrID, bPreview, sValueType, iArrayIndex, Image, bCustomized, False)
        InitControls()
        RefreshControl()
        AddHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Return True
    End Function

End Class
