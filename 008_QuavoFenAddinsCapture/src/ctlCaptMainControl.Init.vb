Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture

Partial Public Class ctlCaptMainControl

    ''' <summary>
    ''' Binds the section to a device: False (section hidden) when there is no device or it has none
    ''' of exposure, binning, bit depth, resolution or EM gain. Otherwise it keeps the context, picks
    ''' the attribute IDs, reads the lock state, builds the controls and follows the device's
    ''' attribute and preview events.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then Return False
        Dim attrs As McCaptDevAttributes = mcCaptDevice.Attributes
        If attrs.IsSupported(mcCaptAttrIDs.mcCaptAttrExposure) <> 1 AndAlso attrs.IsSupported(mcCaptAttrIDs.mcCaptAttrBinning) <> 1 AndAlso
           attrs.IsSupported(mcCaptAttrIDs.mcCaptAttrBitsPerPixel) <> 1 AndAlso attrs.IsSupported(mcCaptAttrIDs.mcCaptAttrResolutionIndex) <> 1 AndAlso
           attrs.IsSupported("OCGM") <> 1 AndAlso attrs.IsSupported("VisualGain") <> 1 Then Return False

        If m_Capture IsNot Nothing Then
            RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
            RemoveHandler m_Capture.BeforePreview, AddressOf CaptDevice_BeforePreview
            RemoveHandler m_Capture.AfterPreview, AddressOf CaptDevice_AfterPreview
        End If
        m_pIQApp = mcApplication
        m_CaptControls = mcCaptureAddIn
        m_Capture = m_pIQApp.Capture
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = attrs
        m_ExpAttrID = mcCaptAttrIDs.mcCaptAttrExposure
        m_BinAttrID = mcCaptAttrIDs.mcCaptAttrBinning
        m_BitDepthAttrID = mcCaptAttrIDs.mcCaptAttrBitsPerPixel
        m_ResAttrID = mcCaptAttrIDs.mcCaptAttrResolutionIndex
        m_AEAttrID = mcCaptAttrIDs.mcCaptAttrAutoExposure
        m_ExpBinAdjAttrID = mcCaptAttrIDs.mcCaptAttrExpBinningAdjust
        m_DAEAttrID = mcCaptAttrIDs.mcCaptAttrDynAECmd

        RemoveHandler WaitTimer.Tick, AddressOf ExpTimeDelayedSet
        AddHandler WaitTimer.Tick, AddressOf ExpTimeDelayedSet
        WaitTimer.Interval = 250
        RemoveHandler DynAETimer.Tick, AddressOf DynAERefresh
        AddHandler DynAETimer.Tick, AddressOf DynAERefresh
        DynAETimer.Interval = 1000

        ' The exposure starts in milliseconds, as Reset sets it; a later Init keeps the user's unit.
        If m_dExpUnitsFactor = 0 Then
            m_bIgnoreControls = True
            m_CaptExpUnits = CaptExpUnits.ceuMSec
            cmbExpTimeUnits.SelectedIndex = 0
            m_dExpUnitsFactor = 1
            m_bIgnoreControls = False
        End If

        m_LockState = CType(m_CaptControls.AcquirePreviewLock("CaptMainPanel"), CaptLockState)
        m_bPreview = (m_LockState = CaptLockState.clsPreview)
        InitControls()
        RefreshControls()

        AddHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
        AddHandler m_Capture.BeforePreview, AddressOf CaptDevice_BeforePreview
        AddHandler m_Capture.AfterPreview, AddressOf CaptDevice_AfterPreview
        Return True
    End Function

    ''' <summary>Stops following the device when the section goes away.</summary>
    Private Sub ctlCaptMainControl_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        If m_Capture IsNot Nothing Then
            RemoveHandler m_Capture.AttributeChanged, AddressOf CaptDevice_AttributeChanged
            RemoveHandler m_Capture.BeforePreview, AddressOf CaptDevice_BeforePreview
            RemoveHandler m_Capture.AfterPreview, AddressOf CaptDevice_AfterPreview
        End If
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
    End Sub

End Class
