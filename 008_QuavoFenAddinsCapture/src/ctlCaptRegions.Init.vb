Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptRegions

    ''' <summary>
    ''' Binds the section to a device: False (hidden) without a device or a region attribute; otherwise it keeps the context, reads the lock state, builds the controls and follows the device's attribute changes.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False
        If mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrSubRegion) <> 1 Then Return False
        If m_Capture IsNot Nothing Then RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        m_App = mcApplication
        m_CaptControls = mcCaptureAddIn
        m_Capture = mcApplication.Capture
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = mcCaptDevice.Attributes
        m_SubRegionAttrID = mcCaptAttrIDs.mcCaptAttrSubRegion
        m_BinningAttrID = mcCaptAttrIDs.mcCaptAttrBinning
        m_bResetCaptureRegion = m_CaptControls.CaptOption("ResetCaptureRegion", False)
        m_LockState = m_CaptControls.AcquirePreviewLock("CaptRegionPanel")
        m_bPreview = (m_LockState = CaptLockState.clsPreview)
        InitControls()
        RefreshControls()
        m_bIgnoreCaptAttrEvents = False
        AddHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        Return True
    End Function

End Class
