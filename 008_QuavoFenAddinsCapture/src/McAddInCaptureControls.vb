' Runs the capture add-in's connection lifecycle and device closing for the host application. The
' host calls OnConnection to store the application, window, panel and calibration references, load
' startup settings and set up the capture object, and OnDisconnection to save settings and close
' devices. Public constants hold the default values, and both the private *Default fields and the
' working fields start from them, so every setting has a known value before stored settings
' override a few at connection. CloseDevice and CurrentActiveDevice create the capture object on
' demand and return False or Nothing if it still cannot be made. Shared device state is the active
' device index (-1 for none) and the device info list, and the cleanup flag lets CaptureCleanup do
' its shutdown work only once.
Imports System.IO

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Calibrations

Imports QuavoFen.Viewers.Image
Imports QuavoFen.Controls.Common.Cs
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Addins.SCalibration

<System.Runtime.InteropServices.Guid("33C14837-2898-4F2C-9247-B89703F8500A"), _
 System.CLSCompliant(False), _
 System.Runtime.InteropServices.ProgId("QuavoFen.Addins.Capture.McAddInCaptureControls"), _
 System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Partial Public Class McAddInCaptureControls
    Implements IMcAddInCaptureControls
    Implements QuavoFen.IQL.Application.IRibbonExtensibility
    Implements Extensibility.IDTExtensibility2

#Region "Defaults"
    ''' <summary>
    ''' Built-in defaults for every capture setting; the working fields below start from these, so
    ''' changing one here changes the value the add-in starts with.
    ''' </summary>
    Public Const cSelectedDateTimeFormatDefault As Integer = 0
    Public Const cNumStreamFramesDefault As Integer = 2
    ''' <summary>
    ''' Declared without As, so its type is String, taken from the literal; this is also the fixed
    ''' name CaptureCleanup saves settings under.
    ''' </summary>
    Public Const cCurrentSettingsFileNameDefault = "LastCapture.icq"
    Public Const cCustomBinValueDefault As Integer = -1
    Public Const cAutoNameFormatDefault As String = "*NONE*"
    Public Const cStartAtSuffixDefault As Integer = 0
    Public Const cMinDigitsSuffixDefault As Integer = 0
    Private Const c_sTif As String = "tif"
    Public Const cFileFormatDefault As String = c_sTif
    Public Const cFileCompressionDefault As Integer = 0
    Public Const cFileQualityDefault As Integer = 95
    Public Const cDBDestinationDefault As CaptDBDest = CaptDBDest.CaptDBDestTarget
    Public Const cDateTimeTextSizeDefault As Integer = 12
    Public Const cDateTimeFontNameDefault As String = "Arial"
    Public Const cdDateTimeAutoTextSize As Double = 3.0
    Public Const cDateTimeTextPositionDefault As CaptDateTimeStampPos = CaptDateTimeStampPos.cdtspTopLeft
    Public Const cbSCalMarkerDefault As Boolean = True
    Public Const cbDateTimeStampDefault As Boolean = False
    Public Const cbHiSpeedStreamDefault As Boolean = False
    Public Const cbDynamicAutoRangeOnDefault As Boolean = False
    Public Const cbDynamicAutoExpOnDefault As Boolean = False
    Public Const cbResetCaptureRegionDefault As Boolean = False
    Public Const cbPreviewNewWindowDefault As Boolean = False
    Public Const cbAutoNameSnapsDefault As Boolean = False
    Public Const cbNumberSuffixDefault As Boolean = False
    Public Const cbAcquireFileDefault As Boolean = False
    Public Const cbAcquireDBDefault As Boolean = False
    Public Const cbDBPromptNameDefault As Boolean = False
    ''' <summary>
    ''' Private, unlike its neighbours, so only this class sees the default storage method for
    ''' database nodes.
    ''' </summary>
    Private Const cDBStorageModeDefault As McAddInCaptureControls.mcDataNodeStorageMethods = McAddInCaptureControls.mcDataNodeStorageMethods.mcdatnsm_StoreFileData

    Public Const cbOpenSettingsOnPreviewDefault As Boolean = True
    Public Const cbPromptFilenameDefault As Boolean = False
    Public Const cDateTimeFontBoldDefault As Boolean = False
    Public Const cDateTimeFontItalicDefault As Boolean = False
    Public Const cbDateTimeAutoTextSizeDefault As Boolean = True
    Public Const cbMovieDefault As Boolean = False
    Public Const cbUseFirstSettingsFile As Boolean = True

    ''' <summary>
    ''' Per-instance copies of the defaults, each initialised from the matching constant, so a
    ''' default can differ at run time without touching the constant.
    ''' </summary>
    Private m_SelectedDateTimeFormatDefault As Integer = cSelectedDateTimeFormatDefault
    Private m_NumStreamFramesDefault As Integer = cNumStreamFramesDefault
    Private m_CustomBinValueDefault As Integer = cCustomBinValueDefault
    Private m_AutoNameFormatDefault As String = cAutoNameFormatDefault
    Private m_StartAtSuffixDefault As Integer = cStartAtSuffixDefault
    Private m_MinDigitsSuffixDefault As Integer = cMinDigitsSuffixDefault
    Private m_FileFormatDefault As String = cFileFormatDefault
    Private m_FileCompressionDefault As Integer = cFileCompressionDefault
    Private m_FileQualityDefault As Integer = cFileQualityDefault
    Private m_DBDestinationDefault As CaptDBDest = cDBDestinationDefault
    Private m_DateTimeTextSizeDefault As Integer = cDateTimeTextSizeDefault
    Private m_DateTimeFontNameDefault As String = cDateTimeFontNameDefault
    Private m_dDateTimeAutoTextSizeDefault As Double = cdDateTimeAutoTextSize
    Private m_DateTimeTextPositionDefault As CaptDateTimeStampPos = cDateTimeTextPositionDefault
    Private m_bSCalMarkerDefault As Boolean = cbSCalMarkerDefault
    Private m_bDateTimeStampDefault As Boolean = cbDateTimeStampDefault
    Private m_bHiSpeedStreamDefault As Boolean = cbHiSpeedStreamDefault
    Private m_bDynamicAutoRangeOnDefault As Boolean = cbDynamicAutoRangeOnDefault
    Private m_bDynamicAutoExpOnDefault As Boolean = cbDynamicAutoExpOnDefault
    Private m_bAutoNameSnapsDefault As Boolean = cbAutoNameSnapsDefault
    Private m_bNumberSuffixDefault As Boolean = cbNumberSuffixDefault
    Private m_bAcquireFileDefault As Boolean = cbAcquireFileDefault
    Private m_bAcquireDBDefault As Boolean = cbAcquireDBDefault
    Private m_bDBPromptNameDefault As Boolean = cbDBPromptNameDefault
    Private m_bPromptFilenameDefault As Boolean = cbPromptFilenameDefault
    Private m_DateTimeFontBoldDefault As Boolean = cDateTimeFontBoldDefault
    Private m_DateTimeFontItalicDefault As Boolean = cDateTimeFontItalicDefault
    Private m_bDateTimeAutoTextSizeDefault As Boolean = cbDateTimeAutoTextSizeDefault
    Private m_bMovieDefault As Boolean = cbMovieDefault

    Private m_bResetCaptureRegionDefault As Boolean = cbResetCaptureRegionDefault
    Private m_bPreviewNewWindowDefault As Boolean = cbPreviewNewWindowDefault
    Private m_bOpenSettingsOnPreviewDefault As Boolean = cbOpenSettingsOnPreviewDefault
    Private m_DBStorageModeDefault As McAddInCaptureControls.mcDataNodeStorageMethods = cDBStorageModeDefault
#End Region 'Defaults

#Region "Attributes"
    ''' <summary>
    ''' Host application, with events; OnConnection casts it to McApplication when it needs Panels
    ''' and Path.
    ''' </summary>
    Private WithEvents m_App As QuavoFen.IQL.Application.Interop.McApplication

    'App Hooks
    Private WithEvents m_AppWindows As QuavoFen.IQL.Application.McWindows
    Private WithEvents m_Capture As QuavoFen.IQL.Capture.McCapture
    Private WithEvents m_mcPanels As QuavoFen.IQL.Application.McPanels
    ''' <summary>
    ''' Stays Nothing when the host exposes no SCalibration member, because OnConnection swallows
    ''' that failure.
    ''' </summary>
    Private WithEvents m_McSCalibrationAddin As QuavoFen.Addins.SCalibration.McSCalibration

    'Device State
    Private m_bActiveCaptDevOpen As Boolean
    ''' <summary>
    ''' Index into m_DeviceInfoList of the device treated as active; -1 means none, and CloseDevice
    ''' resets it to -1 when it closes that device.
    ''' </summary>
    Private m_iActiveCaptDeviceIndex As Integer
    ''' <summary>
    ''' Per-device info entries indexed like m_iActiveCaptDeviceIndex; CloseDevice clears the
    ''' DeviceOpen flag of the entry it closes.
    ''' </summary>
    Private m_DeviceInfoList As New System.Collections.ArrayList
    Private m_AcquiringCaptDevices As New System.Collections.ArrayList

    'Preview
    Private m_PreviewView As QuavoFen.IQL.Display.Viewer.McView
    Private m_OvlPrevAOI As QuavoFen.IQL.Display.Overlays.McGraphOverlay
    ''' <summary>
    ''' Also used as the loop variable when CaptureCleanup walks every device, which is why
    ''' CaptureCleanup sets it to Nothing afterwards.
    ''' </summary>
    Private m_CaptDevice As QuavoFen.IQL.Capture.McCaptDevice 'Active Device
    Private m_CaptureImage As QuavoFen.IQL.Engine.McImage

    'Snap
    Private m_CaptureView As QuavoFen.IQL.Display.Viewer.McView
    Private m_bSCalMarker As Boolean = cbSCalMarkerDefault
    Private m_bDateTimeStamp As Boolean = cbDateTimeStampDefault
    Private m_SelectedDateTimeFormat As Integer = cSelectedDateTimeFormatDefault

    'Stream
    Private m_CaptFrames As QuavoFen.IQL.Capture.McCaptFrames
    Private m_NumStreamFrames As Integer = cNumStreamFramesDefault
    Private m_bHiSpeedStream As Boolean = cbHiSpeedStreamDefault
    ''' <summary>
    ''' DateTime.Parse of a time-only string yields the current date at 00:00:01, so only the time
    ''' of day (one second) is meaningful here.
    ''' </summary>
    Private m_TimedStreamTime As DateTime = DateTime.Parse("00:00:01")
    Private m_bTimedWaitComplete As Boolean
    Private m_bMultiFrameCancel As Boolean
    Private m_MultiStatusDlg As frmMultiFrameStatus = Nothing
    Private m_CurrentFrame As Integer = 0
    Private m_AcquireDevIndex As Integer = 0
    Private m_bTimedAcquireLastFrame As Boolean = False
    Private m_ExposureTimeDlg As frmExposureStatus = Nothing

    'Expose
    Private m_bDynamicAutoRangeOn As Boolean = cbDynamicAutoRangeOnDefault
    Private m_bDynamicAutoExpOn As Boolean = cbDynamicAutoExpOnDefault

    'Capture Cleanup
    Private m_bCaptureCleanup As Boolean = False

    'Settings Files
    Private m_LastCaptureSettingsFilePath As String
    Private m_CurrentSettingsFilePath As String
    Private m_CurrentSettingsFileName As String = cCurrentSettingsFileNameDefault
    Private m_FirstSettingsFilePath As String
    Private m_bUseFirstSettingsFile As Boolean = cbUseFirstSettingsFile

    'Acquire Custom Bin Value
    Private m_AcqCustomBinValue() As Integer = {cCustomBinValueDefault, cCustomBinValueDefault}
    Private m_PvwCustomBinValue() As Integer = {cCustomBinValueDefault, cCustomBinValueDefault}

    ''' <summary>
    ''' All three capture panel areas start in the locked state.
    ''' </summary>
    Private m_CaptMainLocked As CaptLockState = CaptLockState.clsLocked
    Private m_CaptEnhanceLocked As CaptLockState = CaptLockState.clsLocked
    Private m_CaptRegionLocked As CaptLockState = CaptLockState.clsLocked

    'Preview Capture
    Private m_bResetCaptureRegion As Boolean = cbResetCaptureRegionDefault
    Private m_bPreviewNewWindow As Boolean = cbPreviewNewWindowDefault
    Private m_bSnapInProgress As Boolean = False

    'Auto Name Snaps
    Private m_bAutoNameSnaps As Boolean = cbAutoNameSnapsDefault
    Private m_bNumberSuffix As Boolean = cbNumberSuffixDefault
    ''' <summary>
    ''' Prefix comes from the localised resources, so it follows the add-in's resource language.
    ''' </summary>
    Private m_AutoNamePrefix As String = My.Resources.sAcquire
    Private m_AutoNameFormat As String = cAutoNameFormatDefault
    Private m_StartAtSuffix As Integer = cStartAtSuffixDefault
    Private m_MinDigitsSuffix As Integer = cMinDigitsSuffixDefault

    Private m_bAcquireFile As Boolean = cbAcquireFileDefault
    Private m_FilePath As String
    Private m_FileFormat As String = cFileFormatDefault
    Private m_FileCompression As Integer = cFileCompressionDefault
    Private m_FileQuality As Integer = cFileQualityDefault

    Private m_bAcquireDB As Boolean = cbAcquireDBDefault
    Private m_DBDestination As CaptDBDest = cDBDestinationDefault
    Private m_bDBPromptName As Boolean = cbDBPromptNameDefault
    Private m_DBStorageMode As McAddInCaptureControls.mcDataNodeStorageMethods = cDBStorageModeDefault

    Private m_bPromptFilename As Boolean = cbPromptFilenameDefault
    Private m_snapBar As DevComponents.DotNetBar.Bar = Nothing

#Region "Capture Panels"
    'Choose Capture Panel (Main, Enhanced, Region)
    Private m_CapturePanels As New Dictionary(Of String, McCapturePanel)
#End Region 'Capture Panels

    ''' <summary>
    ''' Created in OnConnection with a 1000 ms interval but not started there.
    ''' </summary>
    Private WithEvents m_FPSTimer As System.Windows.Forms.Timer
    Private m_FPSValue As Double
    Private m_bRestartFPSTimer As Boolean

    Private m_bOpenSettingsOnPreview As Boolean = cbOpenSettingsOnPreviewDefault
    Private m_bSnapCmdInProcess As Boolean = False
    Private m_bProcessingSnapComplete As Boolean = False

    'White level black level
    Private m_PreviewWhiteLevel As Double = 0.0
    Private m_PreviewBlackLevel As Double = 0.0

    'Time/Date Stamp text size,color,position,font name for live video and snaps
    Private m_DateTimeTextSize As Integer = cDateTimeTextSizeDefault
    Private m_DateTimeFontBold As Boolean = cDateTimeFontBoldDefault
    Private m_DateTimeFontItalic As Boolean = cDateTimeFontItalicDefault
    Private m_bDateTimeAutoTextSize As Boolean = cbDateTimeAutoTextSizeDefault
    ''' <summary>
    ''' RGB puts red in the low byte, so pure green is 0 + 255*256 + 0 = 65280.
    ''' </summary>
    Private m_DateTimeTextColor As Integer = RGB(0, 255, 0)
    Private m_DateTimeFontName As String = cDateTimeFontNameDefault
    Private m_dDateTimeAutoTextSize As Double = cdDateTimeAutoTextSize
    Private m_DateTimeTextPosition As CaptDateTimeStampPos = cDateTimeTextPositionDefault

    Private m_bMovie As Boolean = cbMovieDefault
    Private m_bIgnoreCameraMovie As Boolean = False
    Private m_bIgnoreCameraDateTime As Boolean = False

    'Bug #7255 Update "LastCapture.icq"
    Private m_bSavingSettings As Boolean = False

    'Bug #7704
    Private m_PreviewBackup As PreviewBackup = New PreviewBackup

    ''' <summary>
    ''' Unlike m_FPSTimer, this timer exists as soon as the instance is constructed.
    ''' </summary>
    Private WithEvents m_OnCameraSnapTimer As New System.Windows.Forms.Timer
#End Region 'Attributes

#Region "Public Events"
    Public Event SnapComplete As IMcAddInCaptureControls.SnapCompleteEventHandler Implements IMcAddInCaptureControls.SnapComplete
    Public Event StreamComplete As IMcAddInCaptureControls.StreamCompleteEventHandler Implements IMcAddInCaptureControls.StreamComplete
    Public Event PanelControlRemoved As IMcAddInCaptureControls.PanelControlRemovedEventHandler Implements IMcAddInCaptureControls.PanelControlRemoved
    Public Event MultiFrameAcquire As IMcAddInCaptureControls.MultiFrameAcquireEventHandler Implements IMcAddInCaptureControls.MultiFrameAcquire
    Public Event UpdateFPSLabel As IMcAddInCaptureControls.UpdateFPSLabelEventHandler Implements IMcAddInCaptureControls.UpdateFPSLabel

#End Region 'Public Events

#Region "Public Properties"

    '    Initialize
    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        ' Clears the VB Err object first so that the Err passed to ShowError in the Catch block
        ' reflects only a failure raised during this connection.
        Err.Clear()
        Try
            ' Casting the host object here means a host of any other type goes straight to the
            ' Catch block, and nothing after this line runs.
            m_App = CType(Application, Interop.McApplication)
            m_AppWindows = CType(m_App.Windows, McWindows)
            m_mcPanels = CType(m_App, McApplication).Panels

            Try
                ' Late-bound lookup of the calibration add-in; the empty Catch lets connection go
                ' on without it.
                m_McSCalibrationAddin = CObj(m_App).SCalibration
            Catch ex As Exception

            End Try

            'Keep a reference to the addin
            CType(AddInInst, VBIDE.AddIn).Object = Me
            m_bActiveCaptDevOpen = False
            ' No device is active at startup; CloseDevice checks for this -1 before it treats a
            ' device as the active one.
            m_iActiveCaptDeviceIndex = -1

            m_NumStreamFrames = m_NumStreamFramesDefault

            'Update Default Movie, DateTime
            m_TimedStreamTime = DateTime.Parse("00:00:01")

            'Get the settings for the highspped frames
            Dim _Settings As McSettings = DirectCast(m_App.Settings("QuavoFen.Addins.Capture.McAddInCaptureControls", "Startup"), McSettings)

            'Current Settings File - CurrentSettingsFile.icq
            m_FirstSettingsFilePath = CType(m_App, McApplication).Path(IQL.Application.mcPathType.mcPathApp) & "Resources\"
            m_CurrentSettingsFilePath = CType(m_App, McApplication).Path(IQL.Application.mcPathType.mcPathCurrSettings)
            ' Captured before the stored SettingsFilePath is read, so CaptureCleanup later saves
            ' to the host's current-settings folder whatever path the Startup settings name.
            m_LastCaptureSettingsFilePath = m_CurrentSettingsFilePath
            m_CurrentSettingsFileName = cCurrentSettingsFileNameDefault

            ' Stored Startup setting overrides the constant default; the Get call falls back to
            ' the current field value when nothing is stored.
            m_bUseFirstSettingsFile = CBool(_Settings.Get("UseFirstSettingsFile", m_bUseFirstSettingsFile))
            If m_bUseFirstSettingsFile Then
                ' Keeps the flag True only when LastCapture.icq really exists in the Resources
                ' folder, so a missing file quietly turns the feature off.
                m_bUseFirstSettingsFile = File.Exists(m_FirstSettingsFilePath & m_CurrentSettingsFileName)
            End If

            ' File name and path may both be overridden by the Startup settings; each falls back
            ' to the value set above.
            m_CurrentSettingsFileName = CStr(_Settings.Get("SettingsFileName", m_CurrentSettingsFileName))
            m_CurrentSettingsFilePath = CStr(_Settings.Get("SettingsFilePath", m_CurrentSettingsFilePath))

            ' Default image folder is the Images subfolder of the application path, which must end
            ' with a separator for this concatenation to work.
            m_FilePath = m_App.Path & "Images\"
            m_FPSTimer = New System.Windows.Forms.Timer
            m_FPSTimer.Interval = 1000

            'Setup the Capture COM object
            InitializeCapture()

            ' Reset here so that CaptureCleanup runs again for a fresh connection of this
            ' instance.
            m_bCaptureCleanup = False

            m_bSnapCmdInProcess = False
            m_bProcessingSnapComplete = False

            m_bMovie = False
            m_bIgnoreCameraMovie = False
            m_bIgnoreCameraDateTime = False

        Catch ex As Exception
            'Getting Capture Status Error
            m_App.ShowError(My.Resources.cLocErrorConnection, Err)
        End Try
    End Sub 'OnConnection 'Addin Initialization 

    '    Initialize
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

    End Sub 'OnStartupComplete

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate

    End Sub 'OnAddInsUpdate

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown

        'Force Garbage Collection
        GC.Collect()
        ' Collect runs first so that objects found unreachable are queued, and the wait then lets
        ' their finalizers finish before shutdown continues.
        GC.WaitForPendingFinalizers()

    End Sub

    '    Cleanup
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection

        'Duplicate call prevention.
        CaptureCleanup()

    End Sub 'OnDisconnection

    Private Sub CaptureCleanup()

        ' Guard that makes a second call a no-op; it is set only at the end, so a call that throws
        ' part way leaves it False and the next call tries again.
        If m_bCaptureCleanup Then
            Return
        End If

        'Output the settings to a file 
        Dim sFilePath = Path.Combine(m_LastCaptureSettingsFilePath, cCurrentSettingsFileNameDefault)
        Serialize((-1), True, sFilePath, False)

        If Not m_Capture Is Nothing Then
            ' Closes the active device first, then the loop below closes any other device that is
            ' still open, checking IsOpen each time so that no device is closed twice.
            If Not (CType(m_Capture, IMcCapture).ActiveDevice Is Nothing) Then
                'Close the capture Device
                If (CType(CType(m_Capture, IMcCapture).ActiveDevice, IMcCaptDevice2)).IsOpen Then
                    ' IsOpen and Close are reached through the IMcCaptDevice2 interface, so each
                    ' device is cast before use.
                    CType(CType(m_Capture, IMcCapture).ActiveDevice, IMcCaptDevice2).Close()
                End If
            End If

            'Close the Device
            For Each m_CaptDevice In CType(CType(m_Capture, IMcCapture).Devices, IMcCaptureDevices)
                If (CType(m_CaptDevice, IMcCaptDevice2)).IsOpen Then
                    CType(m_CaptDevice, IMcCaptDevice2).Close()
                End If
            Next m_CaptDevice

        End If

        'Release the panels
        m_CapturePanels.Clear()
        m_CaptDevice = Nothing
        m_Capture = Nothing

        m_bCaptureCleanup = True

    End Sub

#End Region 'Public Properties

#Region "Public Methods"

    ''' <summary>
    ''' Ignores RibbonID and returns the same ribbon markup for every request, decoded as ASCII from
    ''' an embedded resource.
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements QuavoFen.IQL.Application.IRibbonExtensibility.GetCustomUI

        Return CType(System.Text.Encoding.ASCII.GetString(My.Resources.QuavoFen_Addins_Capture), String)

    End Function

    'Close Device    (Use DevicIndex offsets of 0, 1, 2....)
    Public Function CloseDevice(ByVal CaptDevice As Object) As Boolean Implements IMcAddInCaptureControls.CloseDevice

        ' Filled in by GetCaptDevice with the device's info.
        Dim _DeviceInfo As New CaptureDeviceInfo
        Dim bClosingCaptDevice As Boolean
        Dim iCaptDeviceIndex As Integer
        ' Local variable that hides the field of the same name, so resolving the device here
        ' leaves the class's active device untouched.
        Dim m_CaptDevice As McCaptDevice = Nothing

        'Check if there is and active capture object
        If m_Capture Is Nothing Then
            'Setup the Capture COM object
            InitializeCapture()
            ' Creates the capture object on demand; if it still cannot be made, there is nothing
            ' to close and the result is False.
            If m_Capture Is Nothing Then
                Return False
            End If
        End If

        'verifys the device , changes the variable passed - True if not null
        If Not GetCaptDevice(CaptDevice, iCaptDeviceIndex, _DeviceInfo, m_CaptDevice) Then Return False

        'Itis the capture device selected
        If m_iActiveCaptDeviceIndex >= 0 And m_iActiveCaptDeviceIndex = iCaptDeviceIndex Then 'Way to track when an error close the device
            ' Both branches close the device found from the stored info entry, not the object
            ' passed in, and then record DeviceOpen = False.
            CType(FindCaptDevice(m_DeviceInfoList(iCaptDeviceIndex)), IMcCaptDevice2).Close()
            m_bActiveCaptDevOpen = False
            m_iActiveCaptDeviceIndex = -1
            m_DeviceInfoList(iCaptDeviceIndex).DeviceOpen = False
        Else  'Closing a device asynchronously
            CType(FindCaptDevice(m_DeviceInfoList(iCaptDeviceIndex)), IMcCaptDevice2).Close()
            m_DeviceInfoList(iCaptDeviceIndex).DeviceOpen = False
        End If

        ' Reaching here means the close went through, so the result is True; a failure inside
        ' Close throws instead of returning False.
        bClosingCaptDevice = True

        'Update the UI
        UpdateCommands()

        Return bClosingCaptDevice

    End Function 'CloseDevice

    'Get Current Device    (Use DevicIndex offsets of 0, 1, 2....)
    Public ReadOnly Property CurrentActiveDevice() As McCaptDevice
        Get
            'Check if there is and active capture object
            If m_Capture Is Nothing Then
                ' Same on-demand setup as CloseDevice; callers get Nothing rather than an
                ' exception when no capture object can be made.
                InitializeCapture()
                If m_Capture Is Nothing Then
                    Return Nothing
                End If
            End If

            ' Reads the active device from the capture object itself, not from
            ' m_iActiveCaptDeviceIndex, so the two can differ.
            Return CType(m_Capture, McCapture).ActiveDevice()

        End Get
    End Property 'CurrentActiveDevice

#End Region 'Public Methods

End Class 'McAddInCaptureControls
