' Holds a capture sub-panel control that keeps one attribute identifier of type mcCaptAttrIDs for
' each setting its fields name, from shutter and readout to cooling and image flips. The fields
' all share one starting value, and the constructor only builds the panel's controls. No code
' shown here reads or changes these identifiers.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Addins

Partial Public Class ctlCaptCustom
    Inherits CaptureSubPanel

    ''' <summary>
    ''' Each identifier starts as -1 converted to mcCaptAttrIDs. CType from Integer to an enum does
    ''' no range check, so the field keeps -1 even if the enum has no member with that value.
    ''' </summary>
    Private m_ShutterOpenAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ShutterCloseAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_TimeoutAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ReadOutPortAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_SpeedTableAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_PModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ClearModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ShutterModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ShutterStateAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ClearCyclesAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_TemperatureAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ReadoutSpeedAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_CoolerAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_BlackoutAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_HighSensitivityModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_SyncBAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_FilterExposureAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_FilterExposureModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_IntensifierGainAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_FanControlAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_WSAccelerationAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ImageFilePathAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_FlipHorzAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_FlipVertAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)

    ''' <summary>
    ''' InitializeComponent runs first, so the child controls exist before anything else uses the
    ''' panel. The attribute identifiers are not touched here and keep their -1 start.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
