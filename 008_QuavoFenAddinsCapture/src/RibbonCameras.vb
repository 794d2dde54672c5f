' Builds and drives a DevComponents ribbon bar for camera capture: live preview, snapping and
' movies, exposure and gain, auto adjustments, and saved settings profiles. InitControls lays out
' the button tree, RibbonApplicationChanged binds each button to an application command, and
' InitCapture connects the capture add-in, opens the active device and loads its settings.
' InitSettings then copies add-in options into command checked states, visibility and the profile
' combo box. Capture add-in events update the FPS label, snap caption and profile selection, and
' several m_bIgnore flags stop these handlers from reacting to changes the bar makes itself.
Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports System.IO
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Capture

<CLSCompliant(False)> <ComVisible(False)> Partial Public Class RibbonCameras
	Inherits McRibbonBar

	''' <summary>
	''' Capture add-in object reached through the application's add-ins in InitCapture. Its events
	''' drive the FPS label, snap caption, profile list and settings-panel state.
	''' </summary>
	Private WithEvents m_CaptControls As McAddInCaptureControls

	''' <summary>
	''' Application panels, used to find and activate the settings panel whose key is a camera name.
	''' </summary>
	Private WithEvents m_mcPanels As QuavoFen.IQL.Application.McPanels

	''' <summary>
	''' CaptureDeviceInfo entries read from the add-in in LoadCaptureDeviceList. InitSettings and
	''' PanelControlRemoved scan it to find the active camera's name.
	''' </summary>
	Private m_CameraDeviceList As ArrayList

	Private WithEvents m_AppDialogs As QuavoFen.IQL.Application.McCommandDialogs

	Private WithEvents m_AppWindows As QuavoFen.IQL.Application.McWindows
	Private WithEvents m_App As QuavoFen.IQL.Application.McApplication

	Private m_bPvwActive As Boolean

	Private m_bAutoCalStarted As Boolean

	''' <summary>
	''' Folder and current file name of the settings profiles, refreshed by LoadSettingsFiles each
	''' time the combo box is rebuilt.
	''' </summary>
	Private m_SettingsPath As String
	Private m_SettingsFileName As String

	Public Sub New()
		MyBase.New()

		InitializeComponent()
		' Runs after InitializeComponent because it configures and nests controls that call
		' creates.
		InitControls()
	End Sub

	''' <summary>
	''' Sets names, captions, images, shortcuts, key tips and super tooltips on every ribbon item,
	''' then nests them. The top level holds the Live split button, the snap container, a vertical
	''' settings stack (auto-exposure plus FPS, the Settings menu, the profile combo) and a hidden
	''' container of exposure and gain buttons. No commands are assigned here;
	''' RibbonApplicationChanged does that.
	''' </summary>
	Private Sub InitControls()
		With m_BtnCameraExpUpControl
			.Name = "m_BtnCameraExpUpControl"
			.Shortcuts.Add(eShortcut.CtrlShiftU)
			.Text = My.Resources.Resources.sExposureUp
			.ImageSmall = My.Resources.RscCameras.camera_16
		End With
		SetSuperToolTip(m_BtnCameraExpUpControl, My.Resources.Resources.sExposureUp, My.Resources.RscCameras.camera_32, My.Resources.Resources.sClickExposureUp, My.Resources.Resources._sModule)

		With m_BtnCameraExpDnControl
			.Name = "m_BtnCameraExpDnControl"
			.Shortcuts.Add(eShortcut.CtrlShiftN)
			.Text = My.Resources.Resources.sExposureDown
			.ImageSmall = My.Resources.RscCameras.camera_16
		End With
		SetSuperToolTip(m_BtnCameraExpDnControl, My.Resources.Resources.sExposureDown, My.Resources.RscCameras.camera_32, My.Resources.Resources.sClickExposureDown, My.Resources.Resources._sModule)

		With m_BtnCameraGainUpControl
			.Name = "m_BtnCameraGainUpControl"
			.Shortcuts.Add(eShortcut.CtrlShiftH)
			.Text = My.Resources.Resources.sGainUp
			.ImageSmall = My.Resources.RscCameras.camera_16
		End With
		SetSuperToolTip(m_BtnCameraGainUpControl, My.Resources.Resources.sGainUp, My.Resources.RscCameras.camera_32, My.Resources.Resources.sClickGainUp, My.Resources.Resources._sModule)

		With m_BtnCameraGainDnControl
			.Name = "m_BtnCameraGainDnControl"
			.Shortcuts.Add(eShortcut.CtrlShiftJ)
			.Text = My.Resources.Resources.sGainDown
			.ImageSmall = My.Resources.RscCameras.camera_16
		End With
		SetSuperToolTip(m_BtnCameraGainDnControl, My.Resources.Resources.sGainDown, My.Resources.RscCameras.camera_32, My.Resources.Resources.sClickGainDown, My.Resources.Resources._sModule)

		With m_BtnCameraSettingsAutoSet
			.Name = "m_BtnCameraSettingsAutoSet"
			.Text = My.Resources.RscCameras.cLocAutomaticSet
			.Image = My.Resources.RscCameras.AcquireAutoExp_26
		End With

		With m_BtnCameraSettingsAutoExposure
			.Name = "m_BtnCameraSettingsAutoExposure"
			.Text = My.Resources.RscCameras.cLocAutoExp
			.Shortcuts.Add(eShortcut.CtrlShiftP)
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Left
			.Image = My.Resources.RscCameras.ae_32
			.ImageSmall = My.Resources.RscCameras.ae_16
			.UseSmallImage = True
			.KeyTips = "FA"
		End With
		SetSuperToolTip(m_BtnCameraSettingsAutoExposure, My.Resources.Resources.sAutoExposure, My.Resources.RscCameras.ae_16, My.Resources.Resources.sClickBestExposure, My.Resources.Resources._sModule)

		With m_BtnCameraSettingsAutoWhiteBalance
			.Name = "m_BtnCameraSettingsAutoWhiteBalance"
			.Text = My.Resources.Resources.sSetBestWhiteBalance
			.KeyTips = "FW"
		End With
		SetSuperToolTip(m_BtnCameraSettingsAutoWhiteBalance, My.Resources.Resources.sBestWhiteBalance, My.Resources.Resources.camera_WB_32, My.Resources.Resources.sClickBestWhiteBalance, My.Resources.Resources._sModule)

		With m_BtnResetAutoRange
			.Name = "m_BtnResetAutoRange"
			.Text = My.Resources.RscCameras.cLocResetAutoRange
			.Image = My.Resources.Resources.reload_32
			.ImageFixedSize = New System.Drawing.Size(16, 16)
			.Visible = True
			.Enabled = True
			.KeyTips = "FQ"
		End With
		SetSuperToolTip(m_BtnResetAutoRange, My.Resources.RscCameras.cLocResetAutoRange, My.Resources.Resources.reload_32, My.Resources.Resources.sClickResetAutoRange, My.Resources.Resources._sModule)

		With m_BtnDynAutoRange
			.BeginGroup = True
			.Name = "m_BtnDynAutoRange"
			.Text = My.Resources.RscCameras.cLocDynAutoRange
			.Visible = True
			.Enabled = True
			.KeyTips = "FR"
			.SubItems.AddRange(New BaseItem() {Me.m_BtnResetAutoRange})
		End With
		SetSuperToolTip(m_BtnDynAutoRange, My.Resources.Resources.sDynamicAutoRange, My.Resources.Resources.BestFit_32, My.Resources.Resources.sClickDynamicAutoRange, My.Resources.Resources._sModule)

		With m_BtnDynAutoExp
			.Name = "m_BtnDynAutoExp"
			.Text = My.Resources.RscCameras.cLocDynAutoExp
			.Visible = True
			.Enabled = True
			.KeyTips = "FE"
		End With
		SetSuperToolTip(m_BtnDynAutoExp, My.Resources.Resources.sDynamicAutoExposure, My.Resources.RscCameras.ae_32, My.Resources.Resources.sClickDynamicAutoExposure, My.Resources.Resources._sModule)

		With m_LblCameraFPS
			.Name = "m_LblCameraFPS"
			' Two non-breaking spaces (Chr(160)) pad the idle text, matching the text
			' UpdateFPSLabel restores for a negative value.
			.Text = My.Resources.Resources.s0FPS & Chr(160) & Chr(160)
			.TextLineAlignment = System.Drawing.StringAlignment.Center
			.TextAlignment = System.Drawing.StringAlignment.Near
			.PaddingTop = 0
			.PaddingBottom = 3
			.PaddingLeft = 3
			.PaddingRight = 3
			.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		End With

		With m_icComboBoxSettings
			.Name = "m_icComboBoxSettings"
			' Negative padding pulls the hosted combo box out to the container's edges.
			.BackgroundStyle.PaddingLeft = -2
			.BackgroundStyle.PaddingRight = -2
			.LayoutOrientation = eOrientation.Horizontal
			' The combo box is hosted inside this container rather than placed on the bar
			' directly.
			.SubItems.AddRange(New BaseItem() {Me.m_cmbboxSettings})
		End With

		With m_cmbboxSettings
			.ComboWidth = 176
			.DropDownWidth = 176
			.DropDownHeight = 106
			.ItemHeight = 16
			.Name = "m_cmbboxSettings"
			.Stretch = True

			.KeyTips = "FS"
			.CanCustomize = False
		End With
		SetSuperToolTip(m_cmbboxSettings, My.Resources.Resources.sCameraSettings, My.Resources.RscCameras.settings_32, My.Resources.Resources.sClickCameraSettingsProfiles, My.Resources.Resources._sModule)

		With m_BtnCameraSettingsCamConfig
			.Name = "m_BtnCameraSettingsCamConfig"
			.Text = My.Resources.RscCameras.cLocConfig
			.KeyTips = "FI"
		End With
		SetSuperToolTip(m_BtnCameraSettingsCamConfig, My.Resources.Resources.sCameraConfig, Nothing, My.Resources.Resources.sClickCameraConfig, My.Resources.Resources._sModule)


		With m_BtnCameraSettingsCamOptions
			.Name = "m_BtnCameraSettingsCamOptions"
			.Text = My.Resources.RscCameras.cLocFeatures
			.KeyTips = "FO"
		End With
		SetSuperToolTip(m_BtnCameraSettingsCamOptions, My.Resources.Resources.sCameraFeatures, Nothing, My.Resources.Resources.sClickCameraFeatures, My.Resources.Resources._sModule)

		With m_BtnCameraSettingsCamera
			.Name = "m_BtnCameraSettingsCamera"
			.Text = My.Resources.RscCameras.cLocCamera
			.KeyTips = "FC"
			' Config and Features appear only as a submenu of this Camera item, and InitSettings
			' can hide the whole group.
			.SubItems.AddRange(New BaseItem() {Me.m_BtnCameraSettingsCamConfig, Me.m_BtnCameraSettingsCamOptions})
		End With

		With m_BtnCameraSettingsReset
			.Name = "m_BtnCameraSettingsReset"
			.Text = My.Resources.Resources.sResetToDefault
			.KeyTips = "FD"
		End With
		SetSuperToolTip(m_BtnCameraSettingsReset, My.Resources.Resources.sResetToDefault, My.Resources.RscCameras.settings_32, My.Resources.Resources.sClickResetToDefault, My.Resources.Resources._sModule)

		With m_BtnCameraSettingsSettings
			.Name = "m_BtnCameraSettingsSettings"
			.Text = My.Resources.RscCameras.cLocSettings
			.Image = My.Resources.RscCameras.gear_32
			.ImageSmall = My.Resources.RscCameras.gear_16
			.UseSmallImage = True
			.KeyTips = "FT"
			.CanCustomize = False
		End With
		SetSuperToolTip(m_BtnCameraSettingsSettings, My.Resources.Resources.sCameraSettings, My.Resources.RscCameras.gear_32, New String() {My.Resources.Resources.sClickCameraSettings, My.Resources.Resources.s_AutoWhiteBalance, My.Resources.Resources.s_SelectApplySavedSettings, My.Resources.Resources.s_CameraConfigFeatures}, My.Resources.Resources._sModule)

		With m_BtnCameraSettings
			.Name = "m_BtnCameraSettings"
			.Text = My.Resources.RscCameras.cLocSettings
			.Image = My.Resources.RscCameras.gear_32
			.ImageSmall = My.Resources.RscCameras.gear_16
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Left
			.AutoCollapseOnClick = True
			.AutoExpandOnClick = False
			.SplitButton = False
			.KeyTips = "FT"
			.UseSmallImage = True
			.CanCustomize = False
			' Dropdown of the main Settings button. DynAutoRange carries its own submenu holding
			' the Reset Auto Range button.
			.SubItems.AddRange(New BaseItem() {Me.m_BtnCameraSettingsSettings, _
												Me.m_BtnDynAutoRange, _
												Me.m_BtnDynAutoExp, _
												Me.m_BtnCameraSettingsReset, _
												Me.m_BtnCameraSettingsAutoWhiteBalance, _
												Me.m_BtnCameraSettingsCamera})
		End With
		SetSuperToolTip(m_BtnCameraSettings, My.Resources.Resources.sCameraSettings, My.Resources.RscCameras.gear_32, New String() {My.Resources.Resources.sClickCameraSettings, My.Resources.Resources.s_AutoWhiteBalance, My.Resources.Resources.s_SelectApplySavedSettings, My.Resources.Resources.s_CameraConfigFeatures}, My.Resources.Resources._sModule)

		With m_BtnCamerasLive
			.Name = "m_BtnCamerasLive"
			.Text = My.Resources.RscCameras.cLocLive
			.ImageSmall = My.Resources.RscCameras.live_16
			.UseSmallImage = True
			.ImagePosition = eImagePosition.Left
			.KeyTips = "FL"
		End With
		SetSuperToolTip(m_BtnCamerasLive, My.Resources.Resources.sLivePreview, My.Resources.RscCameras.live_32, My.Resources.Resources.sClickLivePreview, My.Resources.Resources._sModule)

		With m_BtnCameras
			.Name = "m_BtnCameras"
			.Text = My.Resources.RscCameras.cLocLive
			.Image = My.Resources.RscCameras.live_32
			.ImageSmall = My.Resources.RscCameras.live_16
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Top
			.AutoCollapseOnClick = True
			.AutoExpandOnClick = False
			.SplitButton = True
			.Shortcuts.Add(eShortcut.CtrlShiftL)
			.KeyTips = "FL"
			' At this point the Live item is the only child. LoadCaptureDeviceList later adds one
			' button per camera after it.
			.SubItems.AddRange(New BaseItem() {Me.m_BtnCamerasLive})
		End With
		SetSuperToolTip(m_BtnCameras, My.Resources.Resources.sLivePreview, My.Resources.RscCameras.live_32, My.Resources.Resources.sClickLivePreview, My.Resources.Resources._sModule)


		With m_BtnCameraSettingsLiveViewerStd
			.Name = "m_BtnCameraSettingsLiveViewerStd"
			.Text = My.Resources.RscCameras.cLocStandardView
			.Image = My.Resources.RscCameras.Preview_32_std
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Left
			.Tooltip = My.Resources.RscCameras.cLocTooltipStandardView
			' The three live-viewer buttons share this option group, so only one of them can be
			' checked at a time. Standard view is checked at the end of InitControls.
			.OptionGroup = "OptLiveViewerChoice"
		End With

		With m_BtnCameraSettingsLiveViewerSplit
			.Name = "m_BtnCameraSettingsLiveViewerSplit"
			.Text = My.Resources.RscCameras.cLocSplitView
			.Image = My.Resources.RscCameras.Preview_32_split
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Left
			.Tooltip = My.Resources.RscCameras.cLocTooltipSplitView
			.OptionGroup = "OptLiveViewerChoice"
		End With

		With m_BtnCameraSettingsLiveViewerGrading
			.Name = "m_BtnCameraSettingsLiveViewerGrading"
			.Text = My.Resources.RscCameras.cLocReferenceView
			.Image = My.Resources.RscCameras.Preview_32_grading
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Left
			.Tooltip = My.Resources.RscCameras.cLocTooltipReferenceView
			.OptionGroup = "OptLiveViewerChoice"
		End With

		With m_BtnCameraSnapSnap
			.Name = "m_BtnCameraSnapSnap"
			.Text = My.Resources.RscCameras.cLocCapture
			.Image = My.Resources.RscCameras.snap_32
			.ImageSmall = My.Resources.RscCameras.snap_16
			.UseSmallImage = True
			.KeyTips = "FK"
		End With
		SetSuperToolTip(m_BtnCameraSnapSnap, My.Resources.Resources.sSnapImage, My.Resources.RscCameras.snap_32, New String() {My.Resources.Resources.sClickSnapImage, My.Resources.Resources.s_AddScaleBar, My.Resources.Resources.s_DateTimeStamp}, My.Resources.Resources._sModule)

		With m_BtnCameraSnapMovie
			.BeginGroup = True
			.Name = "m_BtnCameraSnapMovie"
			.Text = My.Resources.RscCameras.cLocSnapMovie
			.KeyTips = "FM"
		End With
		SetSuperToolTip(m_BtnCameraSnapMovie, My.Resources.Resources.sMovie, My.Resources.RscCameras.snap_32, My.Resources.Resources.sClickMovie, My.Resources.Resources._sModule)

		With m_BtnCameraSnapAddScaleBar
			.Name = "m_BtnCameraSnapAddScaleBar"
			.Text = My.Resources.RscCameras.cLocAddScaleBar
			.Image = My.Resources.Resources.ruler_add_32
			.ImageFixedSize = New System.Drawing.Size(16, 16)
			.KeyTips = "FB"
		End With
		SetSuperToolTip(m_BtnCameraSnapAddScaleBar, My.Resources.Resources.sAddScaleBar, My.Resources.Resources.ruler_add_32, My.Resources.Resources.sClickAddScaleBar, My.Resources.Resources._sModule)

		With m_BtnCameraSnapDateTimeStamp
			.Name = "m_BtnCameraSnapDateTimeStamp"
			.Text = My.Resources.RscCameras.cLocDateTimeStamp
			.KeyTips = "FT"
			.ImageSmall = My.Resources.Resources.date_field_16
			.Image = My.Resources.Resources.date_field_add_32
			.ImageFixedSize = New System.Drawing.Size(16, 16)
		End With
		SetSuperToolTip(m_BtnCameraSnapDateTimeStamp, My.Resources.Resources.sDateTimeStamp, My.Resources.Resources.date_field_add_32, My.Resources.Resources.sClickDateTimeStamp, My.Resources.Resources._sModule)

		With m_BtnCameraSnap
			.Name = "m_BtnCameraSnap"
			' The caption starts empty and is set later from the CameraSnap command text, either
			' Capture or Snap Movie.
			.Text = ""
			.Image = My.Resources.RscCameras.snap_32
			.ImageSmall = My.Resources.RscCameras.snap_16
			.ButtonStyle = eButtonStyle.ImageAndText
			.ImagePosition = eImagePosition.Top
			.AutoCollapseOnClick = True
			.AutoExpandOnClick = False
			.SplitButton = True
			.Shortcuts.Add(eShortcut.CtrlShiftK)
			.KeyTips = "FK"
			.SubItems.AddRange(New BaseItem() {Me.m_BtnCameraSnapSnap, Me.m_BtnCameraSnapMovie, Me.m_BtnCameraSnapAddScaleBar, Me.m_BtnCameraSnapDateTimeStamp})
		End With
		SetSuperToolTip(m_BtnCameraSnap, My.Resources.Resources.sSnapImage, My.Resources.RscCameras.snap_32, New String() {My.Resources.Resources.sClickSnapImage, My.Resources.Resources.sClickMovie, My.Resources.Resources.s_AddScaleBar, My.Resources.Resources.s_DateTimeStamp}, My.Resources.Resources._sModule)

		With m_ItemContainerCameraHiddenButtons
			.Name = "m_ItemContainerCameraHiddenButtons"
			.Style = eDotNetBarStyle.Office2007
			.LayoutOrientation = eOrientation.Vertical
			' These exposure and gain buttons stay in the bar but are never shown. They carry the
			' Ctrl+Shift shortcuts, and their commands are bound in RibbonApplicationChanged.
			.Visible = False
			.SubItems.AddRange(New BaseItem() {Me.m_BtnCameraExpUpControl, Me.m_BtnCameraExpDnControl, Me.m_BtnCameraGainUpControl, Me.m_BtnCameraGainDnControl})
		End With

		With m_ItemContainerCameraAEFPSButtons
			.Name = "m_ItemContainerCameraAEFPSButtons"
			.Style = eDotNetBarStyle.Office2007
			.LayoutOrientation = eOrientation.Horizontal
			.SubItems.AddRange(New BaseItem() {Me.m_BtnCameraSettingsAutoExposure, Me.m_LblCameraFPS})
		End With

		With m_ItemContainerCameraSettingsButtons
			.ItemSpacing = 0
			.Name = "m_ItemContainerCameraSettingsButtons"
			.Style = eDotNetBarStyle.Office2007
			.LayoutOrientation = eOrientation.Vertical
			.SubItems.AddRange(New BaseItem() {Me.m_ItemContainerCameraAEFPSButtons, Me.m_BtnCameraSettings, Me.m_icComboBoxSettings})
		End With

		m_icCameraSnap.SubItems.Add(Me.m_BtnCameraSnap)
		m_icCameraSnap.LayoutOrientation = eOrientation.Horizontal
		m_icCameraSnap.HorizontalItemAlignment = eHorizontalItemsAlignment.Center

		' Layout is suspended while the four top-level items are added, so the bar is measured
		' once at ResumeLayout.
		Me.SuspendLayout()
		Me.Items.AddRange(New BaseItem() {Me.m_BtnCameras, _
										  Me.m_icCameraSnap, _
										  Me.m_ItemContainerCameraSettingsButtons, _
										  Me.m_ItemContainerCameraHiddenButtons})
		Me.OverflowButtonImage = My.Resources.Resources.camera_32
		Me.ResumeLayout()

		m_BtnCameraSettingsLiveViewerStd.Checked = True
	End Sub

	Public Overrides Sub LoadSettings(ByVal mcSettings As Interop.McSettings)

		' Capture must be connected, with the device list built, before the base class loads
		' settings.
		InitCapture(True)

		MyBase.LoadSettings(mcSettings)
	End Sub
	Public Overrides Sub SaveSettings(ByVal mcSettings As Interop.McSettings)
		If Not m_CaptControls Is Nothing Then
			' Raises m_bIgnoreAppSettingChanged for the duration of the write. Any
			' ApplicationSettingChanged raised during Serialize is then skipped instead of
			' reloading the add-in's app settings.
			m_bIgnoreAppSettingChanged = True
			' Argument -1 refers to the active device, as elsewhere in this class. The second
			' argument is True here, while the load paths in InitCapture,
			' CameraSelectButtonItem_Click and the combo box handler pass False.
			Dim iRes As Integer = m_CaptControls.Serialize(-1, True, Nothing, True)
			m_bIgnoreAppSettingChanged = False
		End If
		MyBase.SaveSettings(mcSettings)
	End Sub

	''' <summary>
	''' Runs at most once until m_bCaptureInitialized is cleared; only m_App_SettingChanged clears
	''' it, to force a rebuild. On any failure to reach the add-in it shows a message and returns
	''' with the flag still False, so the next call tries again. Steps run in a fixed order: connect
	''' the add-in, fetch its object and panels, read dialogs and windows, optionally rebuild the
	''' camera menu, open the active device, then load its settings.
	''' </summary>
	Protected Sub InitCapture(ByVal bLoadDeviceList As Boolean)

		If m_bCaptureInitialized Then Return
		Try
			If m_App Is Nothing Then
				m_App = Application
			End If
			' Connect is set before Object is read, because the object is taken from this same
			' add-in entry on the next line.
			m_App.AddIns.Item("QuavoFen.Addins.Capture.McAddInCaptureControls").Connect = True
			m_CaptControls = m_mcApplication.AddIns.Item("QuavoFen.Addins.Capture.McAddInCaptureControls").Object
			m_mcPanels = m_App.Panels
		Catch ex As Exception
			MsgBox(My.Resources.RscCameras.cLocCaptAddinError, MsgBoxStyle.OkOnly, My.Resources.RscCameras.cLocCaptError)
			Return
		End Try
		m_AppDialogs = m_mcApplication.Dialogs
		m_AppWindows = m_mcApplication.Windows

		'load the camera device list underneath the camera button
		If bLoadDeviceList Then LoadCaptureDeviceList()

		'initialiaze the active camera
		m_CaptControls.OpenDevice(-1, True)
		' Loads the active device's stored settings right after opening it. The return value is
		' not checked.
		Dim ii As Integer = m_CaptControls.Serialize(-1, False, Nothing, True)
		' Set only after every step has succeeded, so a failed run leaves the method repeatable.
		m_bCaptureInitialized = True

	End Sub


	''' <summary>
	''' Re-entrancy guards. Each is raised just around one self-made change, so the matching event
	''' handler returns immediately instead of reacting to it.
	''' </summary>
	Private m_bIgnoreAppSettingChanged As Boolean = False
	Private m_bIgnoreBtnCameraSettingsChanged As Boolean = False
	Private m_bIgnoreSettingsFileEvent As Boolean = False
	Private m_bIgnoreSettingsIndexChanged As Boolean = False
	Private m_CameraView As QuavoFen.IQL.Display.Viewer.McView
	Private m_sViewerDialogName As String
	Private m_bOverlayPvw As Boolean
	Private m_bCaptureInitialized As Boolean

	''' <summary>
	''' Copies the capture add-in's current state into the ribbon: option checkboxes, the
	''' settings-panel check, the profile list, dynamic auto range and auto exposure, the snap
	''' caption, and which menu items are visible. It does nothing until both the add-in and the
	''' application exist. It runs after application initialization, after switching cameras, and
	''' after the simulation setting changes.
	''' </summary>
	Private Sub InitSettings()

		If Not m_CaptControls Is Nothing Then

			If m_App Is Nothing Then Exit Sub

			'Initialize butttons
			If m_CaptControls.CaptOption("DateTimeStamp", False) Then
				Me.m_App.Commands.Item("CameraDateTimeStamp").Checked = True
				m_CaptControls.CaptOption("DateTimeStamp", False) = True
			Else
				Me.m_App.Commands.Item("CameraDateTimeStamp").Checked = False
				m_CaptControls.CaptOption("DateTimeStamp", False) = False
			End If

			If m_CaptControls.CaptOption("SCalMarker", False) Then
				Me.m_App.Commands.Item("CameraScaleBar").Checked = True
				m_CaptControls.CaptOption("SCalMarker", False) = True
			Else
				Me.m_App.Commands.Item("CameraScaleBar").Checked = False
				m_CaptControls.CaptOption("SCalMarker", False) = False
			End If

			'Initialize settings button
			Dim strActiveCameraName As String = ""
			' Finds the active camera by name and checks the Settings command when a panel keyed
			' by that name exists. Any error, for example while m_CameraDeviceList is still
			' Nothing, is swallowed and leaves the check unchanged.
			Try

				For Each cnfig As CaptureDeviceInfo In m_CameraDeviceList

					If cnfig.ActiveDevice Then
						strActiveCameraName = cnfig.CameraName
						Exit For
					End If
				Next
				Dim ctlPresent As IMcPanelControl = Me.m_mcPanels.Control(strActiveCameraName)
				If Not ctlPresent Is Nothing Then
					CType(Me.m_mcApplication.Commands.Item("CameraSettings"), Command).Checked = True
				Else
					CType(Me.m_mcApplication.Commands.Item("CameraSettings"), Command).Checked = False
				End If
			Catch ex As Exception

			End Try

			'Load Settings Files
			LoadSettingsFiles()

			'Initialize DynAutoRange Button
			If m_CaptControls.CaptOption("DynamicAutoRangeOn", False) Then
				Me.m_App.Commands.Item("CameraDynAutoRange").Checked = False
			Else
				Me.m_App.Commands.Item("CameraDynAutoRange").Checked = True
			End If
			Me.m_App.Commands.Item("CameraDynAutoRange").Execute()

			'Initialize DynAotoExp Button
			If m_CaptControls.CaptOption("DynamicAutoExpOn", False) Then
				Me.m_App.Commands.Item("CameraDynAutoExp").Checked = False
			Else
				Me.m_App.Commands.Item("CameraDynAutoExp").Checked = True
			End If
			Me.m_App.Commands.Item("CameraDynAutoExp").Execute()

			'Initialize the text of the snap button
			If Not m_CaptControls.CaptOption("Movie", False) Then
				Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocCapture
			Else
				Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocSnapMovie
			End If
			' The caption length changes the button width, so the parent container is re-measured.
			Me.m_BtnCameraSnap.Parent.RecalcSize()

			'Initialize White Bal
			If (m_CaptControls.GetDevice(-1) IsNot Nothing) AndAlso _
				(m_CaptControls.GetDevice(-1).Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrIDIWhiteBalance) = 1) Then

				m_BtnCameraSettingsAutoWhiteBalance.Visible = True
			Else
				m_BtnCameraSettingsAutoWhiteBalance.Visible = False
			End If


			'Initialize camera button
			If Not m_CaptControls.GetDevice(-1) Is Nothing Then
				' The Camera submenu (Config and Features) is shown only when
				' GetSystemModeSupported returns something other than mcCaptAttrID_NA for the
				' active device.
				Dim sysMode As mcCaptAttrIDs = GetSystemModeSupported(m_CaptControls.GetDevice(-1))
				If sysMode = mcCaptAttrIDs.mcCaptAttrID_NA Then
					m_BtnCameraSettingsCamera.Visible = False
				Else
					m_BtnCameraSettingsCamera.Visible = True
				End If
			Else
				m_BtnCameraSettingsCamera.Visible = False
			End If
		End If
	End Sub

#Region "BtnCameras"
	''' <summary>
	''' Swaps the tooltips of the Live, Snap, Settings and Auto Exposure buttons between their
	''' normal text and a camera-not-found warning. The choice follows whether the Live button is
	''' enabled; the warning variants pass an empty module string.
	''' </summary>
	Private Sub m_BtnCameras_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_BtnCameras.EnabledChanged
		If Me.m_BtnCameras.Enabled Then
			SetSuperToolTip(m_BtnCameras, My.Resources.Resources.sLivePreview, My.Resources.RscCameras.live_32, My.Resources.Resources.sClickLivePreview, My.Resources.Resources._sModule)

			SetSuperToolTip(m_BtnCameraSnap, My.Resources.Resources.sSnapImage, My.Resources.RscCameras.snap_32, New String() {My.Resources.Resources.sClickSnapImage, My.Resources.Resources.sClickMovie, My.Resources.Resources.s_AddScaleBar, My.Resources.Resources.s_DateTimeStamp}, My.Resources.Resources._sModule)
			SetSuperToolTip(m_BtnCameraSettings, My.Resources.Resources.sCameraSettings, My.Resources.RscCameras.gear_32, New String() {My.Resources.Resources.sClickCameraSettings, My.Resources.Resources.s_AutoWhiteBalance, My.Resources.Resources.s_SelectApplySavedSettings, My.Resources.Resources.s_CameraConfigFeatures}, My.Resources.Resources._sModule)
			SetSuperToolTip(m_BtnCameraSettingsAutoExposure, My.Resources.Resources.sAutoExposure, My.Resources.RscCameras.ae_16, My.Resources.Resources.sClickBestExposure, My.Resources.Resources._sModule)
		Else
			SetSuperToolTip(m_BtnCameras, My.Resources.Resources.sCameraNotFound, My.Resources.Resources.Warning_sign_32, My.Resources.Resources.sToRestoreConnectionToCamera, "")
			SetSuperToolTip(m_BtnCameraSnap, My.Resources.Resources.sCameraNotFound, My.Resources.Resources.Warning_sign_32, My.Resources.Resources.sToRestoreConnectionToCamera, "")
			SetSuperToolTip(m_BtnCameraSettings, My.Resources.Resources.sCameraNotFound, My.Resources.Resources.Warning_sign_32, My.Resources.Resources.sToRestoreConnectionToCamera, "")
			SetSuperToolTip(m_BtnCameraSettingsAutoExposure, My.Resources.Resources.sCameraNotFound, My.Resources.Resources.Warning_sign_32, My.Resources.Resources.sToRestoreConnectionToCamera, "")
		End If
	End Sub

	''' <summary>
	''' Each time the Live menu opens, it checks only the camera button whose Tag is the active
	''' CaptureDeviceInfo. The Live item has no Tag and is always left unchecked.
	''' </summary>
	Private Sub m_BtnCameras_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles m_BtnCameras.PopupOpen
		For Each btnCamera As ButtonItem In Me.m_BtnCameras.SubItems
			btnCamera.Checked = If(Not btnCamera.Tag Is Nothing AndAlso TypeOf (btnCamera.Tag) Is CaptureDeviceInfo AndAlso DirectCast(btnCamera.Tag, CaptureDeviceInfo).ActiveDevice, True, False)
		Next

	End Sub

	''' <summary>
	''' Widens the snap container's minimum size to fit the button, so a longer caption is not
	''' clipped. The minimum is only raised, never lowered. For example, a minimum width of 40 with
	''' a 72-wide button becomes 72 by 0.
	''' </summary>
	Private Sub m_BtnCameraSnap_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_BtnCameraSnap.TextChanged
		Me.m_icCameraSnap.RecalcSize()
		Dim sz As System.Drawing.Size = Me.m_icCameraSnap.MinimumSize
		If sz.Width < Me.m_BtnCameraSnap.Size.Width Then
			Me.m_icCameraSnap.MinimumSize = New System.Drawing.Size(Me.m_BtnCameraSnap.Size.Width, 0)
			Me.m_icCameraSnap.RecalcSize()
		End If

	End Sub

	''' <summary>
	''' Click handler attached to each camera button in LoadCaptureDeviceList; sender.tag is that
	''' button's CaptureDeviceInfo. Clicking the already active camera does nothing. If OpenDevice
	''' fails, nothing on the ribbon changes.
	''' </summary>
	Private Sub CameraSelectButtonItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim cnfigSel As CaptureDeviceInfo = sender.tag
		If cnfigSel.ActiveDevice Then 'if yes we do nothing
			Exit Sub

		Else
			If m_CaptControls.OpenDevice(cnfigSel.DeviceIndex, True) Then
				'since the new device is opened we set new default button 
				InitSettings()

				' Loads the newly opened device's settings after the ribbon has been refreshed for
				' it.
				Dim iRes As Integer = m_CaptControls.Serialize(-1, False, Nothing, True)

				' Runs the Settings command only when it is unchecked, so the settings panel is
				' opened rather than toggled closed. That panel, keyed by the camera name, is then
				' made active.
				If Not Me.m_BtnCameraSettings.Checked Then
					Me.m_BtnCameraSettings.Command.Execute(Me.m_BtnCameraSettings)
				End If
				Dim Ctl As Object = Me.m_mcPanels.Control(cnfigSel.CameraName)
				Me.m_mcPanels.ActiveControl = Ctl
			End If
		End If

	End Sub
#End Region

#Region "Settings buttons"

	''' <summary>
	''' Loads a settings profile when the user picks one. The entry whose text is "*None*" maps to
	''' LastCapture.icq in SettingsPath(True). Any other entry maps to its text plus ".icq" in
	''' m_SettingsPath; for example, "Bright" becomes m_SettingsPath\Bright.icq. The handler is
	''' skipped while LoadSettingsFiles is setting the index.
	''' </summary>
	Private Sub m_cmbboxSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmbboxSettings.SelectedIndexChanged
		If Me.m_bIgnoreSettingsIndexChanged Then Return
		Dim iCB As Integer = Me.m_cmbboxSettings.SelectedIndex
		Dim strFileName As String = Me.m_cmbboxSettings.Items.Item(iCB).Text
		Dim strPath As String
		If Me.m_cmbboxSettings.Items.Item(iCB).Text = "*None*" Then
			strFileName = "LastCapture" & ".icq"
			strPath = m_CaptControls.SettingsPath(True)
		Else
			strFileName &= ".icq"
			strPath = Me.m_SettingsPath
		End If

		Dim strFileNameFull As String = Path.Combine(strPath, strFileName)
		' Keeps UpdateSettingsFileControl from rebuilding or reselecting the combo box while this
		' load is in progress.
		Me.m_bIgnoreSettingsFileEvent = True
		Dim iRes As Integer = m_CaptControls.Serialize(-1, False, strFileNameFull, True)
		Me.m_bIgnoreSettingsFileEvent = False

	End Sub

#End Region

	''' <summary>
	''' Shows the frame rate to two decimals, so 12.5 becomes "12.50 FPS". A negative value shows
	''' the idle text instead.
	''' </summary>
	Private Sub m_CaptControls_UpdateFPSLabel(ByVal FPSValue As Double) Handles m_CaptControls.UpdateFPSLabel
		If FPSValue >= 0 Then
			Me.m_LblCameraFPS.Text = String.Format("{0:0.00}", FPSValue) & " FPS"
		Else
			Me.m_LblCameraFPS.Text = My.Resources.Resources.s0FPS & Chr(160) & Chr(160)
		End If
		' The label sits inside the auto-exposure container, inside the settings stack, inside the
		' bar. Each of those three levels is re-measured so a wider or narrower text reflows the
		' ribbon.
		Me.m_LblCameraFPS.Parent.RecalcSize()
		Me.m_LblCameraFPS.Parent.Refresh()
		Me.m_LblCameraFPS.Parent.Parent.RecalcSize()
		Me.m_LblCameraFPS.Parent.Parent.Refresh()
		Me.m_LblCameraFPS.Parent.Parent.Parent.RecalcSize()
	End Sub

	''' <summary>
	''' Binds every ribbon button to its named application command when an application is attached,
	''' and unbinds them when it is Nothing. Live and its menu item share CameraPreview, Snap and
	''' its menu item share CameraSnap, and Settings and its menu item share CameraSettings, so each
	''' pair shows one checked and enabled state.
	''' </summary>
	Private Sub RibbonApplicationChanged(ByVal mcApplication As Interop.McApplication) Handles Me.ApplicationChanged
		m_App = mcApplication
		If Not m_App Is Nothing Then

			'initialize capture
			m_App.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls")

			Me.m_BtnCameraExpUpControl.Command = m_App.Commands("CameraExposeUp").Command
			Me.m_BtnCameraExpDnControl.Command = m_App.Commands("CameraExposeDown").Command
			Me.m_BtnCameraGainUpControl.Command = m_App.Commands("CameraGainUp").Command
			Me.m_BtnCameraGainDnControl.Command = m_App.Commands("CameraGainDown").Command

			Me.m_BtnCameraSettingsAutoExposure.Command = m_App.Commands("CameraAutoExp").Command
			Me.m_BtnCameraSettingsAutoWhiteBalance.Command = m_App.Commands("CameraWhiteBalance").Command
			Me.m_BtnDynAutoRange.Command = m_App.Commands("CameraDynAutoRange").Command
			Me.m_BtnDynAutoExp.Command = m_App.Commands("CameraDynAutoExp").Command
			Me.m_BtnResetAutoRange.Command = m_App.Commands("CameraResetAutoRange").Command

			Me.m_BtnCameraSettingsCamConfig.Command = m_App.Commands("CameraConfig").Command
			Me.m_BtnCameraSettingsCamOptions.Command = m_App.Commands("CameraOptions").Command

			Me.m_BtnCameras.Command = m_App.Commands("CameraPreview").Command
			Me.m_BtnCamerasLive.Command = m_App.Commands("CameraPreview").Command

			Me.m_BtnCameraSnap.Command = m_App.Commands("CameraSnap").Command
			Me.m_BtnCameraSnapSnap.Command = m_App.Commands("CameraSnap").Command

			Me.m_BtnCameraSettings.Command = m_App.Commands("CameraSettings").Command
			Me.m_BtnCameraSettingsSettings.Command = m_App.Commands("CameraSettings").Command

			Me.m_BtnCameraSnapAddScaleBar.Command = m_App.Commands("CameraScaleBar").Command
			Me.m_BtnCameraSnapDateTimeStamp.Command = m_App.Commands("CameraDateTimeStamp").Command
			Me.m_BtnCameraSettingsReset.Command = m_App.Commands("CameraReset").Command

			Me.m_BtnCameraSnapMovie.Command = m_App.Commands("CameraMovie").Command
		Else
			Me.m_BtnCameraExpUpControl.Command = Nothing
			Me.m_BtnCameraExpDnControl.Command = Nothing
			Me.m_BtnCameraGainUpControl.Command = Nothing
			Me.m_BtnCameraGainDnControl.Command = Nothing

			Me.m_BtnCameraSettingsAutoExposure.Command = Nothing
			Me.m_BtnCameraSettingsAutoWhiteBalance.Command = Nothing
			Me.m_BtnDynAutoRange.Command = Nothing
			Me.m_BtnDynAutoExp.Command = Nothing
			Me.m_BtnResetAutoRange.Command = Nothing

			Me.m_BtnCameraSettingsSettings.Command = Nothing
			Me.m_BtnCameraSettingsCamConfig.Command = Nothing
			Me.m_BtnCameraSettingsCamOptions.Command = Nothing

			Me.m_BtnCameras.Command = Nothing
			Me.m_BtnCamerasLive.Command = Nothing

			Me.m_BtnCameraSnap.Command = Nothing
			Me.m_BtnCameraSnapSnap.Command = Nothing

			Me.m_BtnCameraSettings.Command = Nothing

			Me.m_BtnCameraSnapAddScaleBar.Command = Nothing
			Me.m_BtnCameraSnapDateTimeStamp.Command = Nothing
			Me.m_BtnCameraSettingsReset.Command = Nothing

			Me.m_BtnCameraSnapMovie.Command = Nothing

		End If

	End Sub
	''' <summary>
	''' Ribbon state is filled in only after the application has finished initializing, because
	''' InitSettings reads and executes commands by name.
	''' </summary>
	Private Sub AppAfterInitialize(ByVal Starting As Boolean) Handles m_App.AfterInitialize
		InitSettings()
	End Sub
	''' <summary>
	''' Changing EnableSimulation in the Global section of this module clears the initialized flag
	''' and reruns InitCapture with a fresh device list, then InitSettings. This lets a switch
	''' between simulated and real cameras rebuild the whole camera menu.
	''' </summary>
	Private Sub m_App_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object) Handles m_App.SettingChanged
		If [Module] = My.Resources.Resources._sModule AndAlso Section = "Global" AndAlso Key = "EnableSimulation" Then
			m_bCaptureInitialized = False
			InitCapture(True)
			InitSettings()
		End If
	End Sub

	''' <summary>
	''' After a snap, the caption is reset from the Movie option, because the capture may have
	''' changed the CameraSnap command text.
	''' </summary>
	Private Sub m_CaptControls_SnapComplete(ByVal CaptDevice As IQL.Capture.McCaptDevice) Handles m_CaptControls.SnapComplete
		If Not Me.m_CaptControls.CaptOption("Movie", False) Then
			Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocCapture
		Else
			Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocSnapMovie
		End If
		Me.m_BtnCameraSnap.Parent.RecalcSize()
	End Sub

	''' <summary>
	''' Same caption reset as SnapComplete, done when a stream finishes.
	''' </summary>
	Private Sub m_CaptControls_StreamComplete(ByVal CaptDevice As IQL.Capture.McCaptDevice, ByVal CaptFrames As IQL.Capture.McCaptFrames) Handles m_CaptControls.StreamComplete
		If Not Me.m_CaptControls.CaptOption("Movie", False) Then
			Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocCapture
		Else
			Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocSnapMovie
		End If
		Me.m_BtnCameraSnap.Parent.RecalcSize()
	End Sub

	''' <summary>
	''' When the panel removed has the active camera's name as its key, the Settings command is
	''' unchecked so the button no longer shows the panel as open. Errors are swallowed.
	''' </summary>
	Private Sub m_CaptControls_PanelControlRemoved(ByVal Control As Object, ByVal PanelDialog As String) Handles m_CaptControls.PanelControlRemoved
		Try
			For Each cnfig As CaptureDeviceInfo In m_CameraDeviceList
				Dim ctl As IQL.Application.IMcPanelControl = TryCast(Control, IQL.Application.IMcPanelControl)
				If Not ctl Is Nothing AndAlso (ctl.ControlKey = cnfig.CameraName And cnfig.ActiveDevice) Then
					m_BtnCameraSettings.Command.Checked = False
				End If
			Next
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Reloads the add-in's app settings when a setting under the McAddInCaptureControls module
	''' changes, except while SaveSettings is writing them.
	''' </summary>
	Private Sub RibbonBar_ApplicationSettingChanged(ByVal mcApplication As IQL.Application.McApplication, ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object) Handles Me.ApplicationSettingChanged
		If Me.m_bIgnoreAppSettingChanged Then Return
		If [Module] = "McAddInCaptureControls" Then
			m_CaptControls.AppSettings(False)
		End If
	End Sub

	''' <summary>
	''' Same caption reset as SnapComplete, done when a multi-frame acquisition is reported.
	''' </summary>
	Private Sub m_CaptControls_MultiFrameAcquire(ByVal NumFrames As Integer) Handles m_CaptControls.MultiFrameAcquire
		If Not Me.m_CaptControls.CaptOption("Movie", False) Then
			Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocCapture
		Else
			Me.m_App.Commands.Item("CameraSnap").Text = My.Resources.RscCameras.cLocSnapMovie
		End If
		Me.m_BtnCameraSnap.Parent.RecalcSize()
	End Sub

	'bResetList in most case is only for when the file name is coming from the default load setting only app setting
	Private Sub m_CaptControls_UpdateSettingsFileControl(ByVal bResetList As Boolean) Handles m_CaptControls.UpdateSettingsFileControl
		Dim ci As ComboItem
		Dim i As Integer = -1
		Dim j As Integer = 0

		If Me.m_bIgnoreSettingsFileEvent Then Return
		If bResetList Then
			LoadSettingsFiles()

		Else
			For Each ci In m_cmbboxSettings.Items
				If ci.Text = System.IO.Path.GetFileNameWithoutExtension(Me.m_CaptControls.SettingsFileName(False)) Then
					i = j
				End If
				j += 1
			Next
			If i < 0 Then
				LoadSettingsFiles()
			Else
				If Me.m_cmbboxSettings.Items.Count > 0 AndAlso i >= 0 Then
					' Setting the index here raises SelectedIndexChanged, which loads that profile
					' again.
					Me.m_cmbboxSettings.SelectedIndex = i
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Rebuilds the Live menu so the Live item stays first at index 0, followed by one button per
	''' device from the add-in. For example, two devices give [Live, camera 1, camera 2]; the first
	''' camera starts a group separator and the buttons get key tips D1 and D2. Each button's Tag
	''' holds its CaptureDeviceInfo, which the click and popup handlers read back. The menu is
	''' cleared before handlers are attached to the new buttons.
	''' </summary>
	Private Sub LoadCaptureDeviceList()
		' Live is taken out before Clear and added back afterwards, so it survives the clear while
		' the old camera buttons are dropped.
		Me.m_BtnCameras.SubItems.Remove(Me.m_BtnCamerasLive)
		Me.m_BtnCameras.SubItems.Clear()
		Me.m_BtnCameras.SubItems.Add(Me.m_BtnCamerasLive)
		m_CameraDeviceList = m_CaptControls.CurrentDevicesInfo
		Dim btnCamera As ButtonItem
		Dim i As Integer = 1
		For Each cnfig As CaptureDeviceInfo In m_CameraDeviceList
			btnCamera = New ButtonItem
			With btnCamera
				.BeginGroup = i = 1
				.Name = "m_BtnCamera" & i
				.Text = cnfig.ExtendedName
				.ButtonStyle = eButtonStyle.ImageAndText
				.ImageSmall = My.Resources.RscCameras.camera_16
				.Image = My.Resources.RscCameras.camera_32
				.UseSmallImage = True
				.ImagePosition = eImagePosition.Left
				.Tag = cnfig
				.KeyTips = "D" & i
			End With
			SetSuperToolTip(btnCamera, My.Resources.Resources.sCameraSelect, My.Resources.RscCameras.camera_32, String.Format(My.Resources.Resources.sCameraSelectDesc, cnfig.ExtendedName), My.Resources.Resources._sModule)
			Me.m_BtnCameras.SubItems.Insert(i, btnCamera)
			i += 1
			AddHandler btnCamera.Click, AddressOf Me.CameraSelectButtonItem_Click
		Next cnfig
	End Sub

	''' <summary>
	''' Rebuilds the profile combo box from every *.icq file in the add-in's settings folder.
	''' LastCapture.icq is skipped, compared without regard to case, and a None entry always comes
	''' first at index 0. The entry whose file name equals the current settings file is selected; if
	''' none matches, None stays selected. For example, A.icq, LastCapture.icq and B.icq with
	''' current file B.icq give None, A, B with index 2 selected.
	''' </summary>
	Public Sub LoadSettingsFiles()
		Dim ci As ComboItem
		Dim sFile As String
		Dim i As Integer = 0
		Dim iSelIndex As Integer = 0
		m_SettingsPath = m_CaptControls.SettingsPath(False)
		m_SettingsFileName = m_CaptControls.SettingsFileName(False)
		' Directory.GetFiles throws if the settings folder does not exist, and this method does
		' not catch that.
		Dim arrSettingsFiles() As String = Directory.GetFiles(m_SettingsPath, "*.icq")
		m_cmbboxSettings.Items.Clear()
		ci = New ComboItem()
		ci.Text = My.Resources.Resources.sNone
		m_cmbboxSettings.Items.Add(ci)
		i += 1
		For Each sFile In arrSettingsFiles
			If StrComp(System.IO.Path.GetFileName(sFile), "LastCapture.icq", CompareMethod.Text) <> 0 Then
				ci = New ComboItem()
				ci.Text = Path.GetFileNameWithoutExtension(sFile)
				m_cmbboxSettings.Items.Add(ci)
				If Path.GetFileName(sFile) = m_CaptControls.SettingsFileName(False) Then
					iSelIndex = i
				End If
				i += 1
			End If
		Next
		If m_cmbboxSettings.Items.Count > 0 Then
			' Suppresses SelectedIndexChanged so that filling the list does not load the selected
			' profile again.
			Me.m_bIgnoreSettingsIndexChanged = True
			m_cmbboxSettings.SelectedIndex = iSelIndex
			Me.m_bIgnoreSettingsIndexChanged = False
		End If

	End Sub

	''' <summary>
	''' Locks every attribute of the active device that supports preview, except those flagged as
	''' hardware independent. Any flag bit being set counts as True for the skip test. Does nothing
	''' when no device is open, and any error is swallowed.
	''' </summary>
	Public Sub LockAllAttributes()
		Try
			If Not m_CaptControls.GetDevice(-1) Is Nothing Then
				Dim attr As McCaptDevAttribute
				For Each attr In m_CaptControls.GetDevice(-1).Attributes
					If attr.SupportPvw Then
						If (attr.Flags And mcCaptAttrFlags.mcCaptAttrFlagIsHardwaredIndependent) Then Continue For
						attr.Lock = True
					End If
				Next
			End If
		Catch ex As Exception
		End Try
	End Sub


End Class
