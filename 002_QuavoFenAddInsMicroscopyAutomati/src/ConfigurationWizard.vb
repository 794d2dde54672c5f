Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.Addins.SystemSettings
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.Addins.Capture
Imports QuavoFen.Commands.Hardware.Common
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Microscopy

Partial Public Class ConfigurationWizard
	Inherits System.Windows.Forms.Form

	Private m_aEnabled(10) As Boolean
	Private m_acType As mcAutoCompType = -1
	Private m_bInitialized As Boolean = False
	Private m_bShowOptional As Boolean = False
	Private m_bCOMMPortsInitialized As Boolean = False
	Private m_bHardwareOptionsInitialized As Boolean = False
	Private m_lCOMMPort As Integer = 0		'Current column in the hardware options list
	Private m_bIgnoreChange As Boolean = False	'true to ignore a selected tab change
	Private m_CalibrationMethod As CalibrationMethods = 0		'The active calibration method
	Private m_bInCalibrations As Boolean = False			'Running manual calibrations

#Region "CONSTRUCTOR"

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Initializes the wizard
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' ----------------------------------------------------------------------------
	Public Sub New()
	Dim t As DevComponents.DotNetBar.SuperTabItem, lNum As Integer, addIn As Object
	Dim capture As McAddInCaptureControls

		' Tab changes are blocked until setup ends and are released after the first page is
		' selected.
		m_bIgnoreChange = True		'Tabs can't change until initialization is complete

		' This call is required by the Windows Form Designer.
		InitializeComponent

		'Initialize member variables
		m_bShowOptional = False
		m_bCOMMPortsInitialized = False

		'Initialize the tab tags
		For lNum = 0 To tabsWizard.Tabs.Count - 1
			t = tabsWizard.Tabs.Item(lNum)
			' Tags must equal tab positions. The changing handler indexes m_aEnabled and matches
			' TabIndices by Tag.
			t.Tag = lNum
		Next
		For lNum = 0 To tabsCalibrations.Tabs.Count - 1
			t = tabsCalibrations.Tabs.Item(lNum)
			' Calibration step tags follow the same rule, and m_aCalEnabled is indexed by step
			' position.
			t.Tag = lNum
		Next

		addIn = McApplication.ThisApplication.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls")
		capture = addIn
		m_CaptDevList = capture.CaptDeviceSetup		'Check known setups for cameras

		'Give the capture control the known setups to assist with camera selection
		_CaptureControl.CaptDevSetupList = m_CaptDevList
		' The application object is reached late-bound to read its lens collection.
		m_Lenses = CObj(McApplication.ThisApplication).Lenses		'Used for saving and activating current calibration
		m_CaptureManager = QuavoFen.Commands.Capture.Common.GetCaptureManager()

		UpdateCamera
		' m_aEnabled holds 11 entries, but only 0 to 7 (one per wizard page) are used. Only
		' welcome starts enabled, apart from the override below.
		m_aEnabled(0) = True
		For lNum = 1 To 7
			m_aEnabled(lNum) = False
		Next
		m_aEnabled(2) = True	'Hardware options tab always enabled
		ValidateWelcome(True)
		ValidateLenses
		ValidateCalibrations
		m_bInitialized = True

		'Update the enabled state of the tabs and set their tooltips appropriately
		For Each t In tabsWizard.Tabs
			' This runs before the microscopy check below, which later clears entries 2 and 3.
			t.Enabled = m_aEnabled(t.Tag)
			UpdateTabTooltips(t.Tag)
		Next

		'Check to see if "microscpy" functionality exists, if so initialize it
		' Don't use InstalledProducts here because the product states are changed
		' until we leave this wizard.
		If McApplication.ThisApplication.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.Microscopy) = True Then
			m_AutoConfiguration = New McAutoConfigurationClass
			m_bSupportsMicroscopy = True
		Else
			'Disable the microscopy interface and set levels to basic
			tabsWizard.Tabs.Item(2).Visible = False
			m_aEnabled(2) = False
			tabsWizard.Tabs.Item(3).Visible = False
			m_aEnabled(3) = False
			m_bSupportsMicroscopy = False
		End If
		tabsWizard.SelectedTabIndex = 0
		m_bIgnoreChange = False

	End Sub

#End Region

#Region "OBJECT PROPERTIES"

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Compononent types
	''' </summary>
	''' <value></value>
	''' <remarks>
	''' </remarks>
	''' ----------------------------------------------------------------------------
	Public Property ComponentTypes() As mcAutoCompType
		Get
			Return m_acType
		End Get
		Set(ByVal Value As mcAutoCompType)
			' Every assignment runs ValidatePagesOnInit again.
			m_acType = Value

			' {NOTE:  ValidatePagesOnInit does too much initially.  At design time, 
			'  componentTypes is not set until edit is complete.  
			'  m_acType is set by the automation configuration page and should be 
			'  specified by the end of the edit, or at least as an argument to 
			'  ReviseDialogOptions}
			ValidatePagesOnInit
		End Set
	End Property

#End Region

#Region "NAVIGATION"

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Updates the page title, description, buttons and progress for the selected tab
	''' </summary>
	''' ----------------------------------------------------------------------------
	Private Sub tabsWizard_SelectedTabChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangedEventArgs) Handles tabsWizard.SelectedTabChanged
	Dim lIndex As Integer = tabsWizard.SelectedTabIndex
	Dim lProgress As Integer
	Dim strDesc, strObj As String
	Dim strTitle As String = ""

		strDesc = ""
		' Cleared on every page change, so only the calibrations page routes Back and Next to the
		' inner steps.
		m_bInCalibrations = False
		Select Case lIndex
			Case 0
				strTitle = My.Resources.sWelcome
				strDesc = My.Resources.sWelcomeDesc
			Case 1
				strTitle = My.Resources.sSelectCameras
				strDesc = My.Resources.sSelectCamerasDesc
			Case 2
				strTitle = My.Resources.sSelectHardware
				strDesc = My.Resources.sSelectHardwareDesc
			Case 3
				strTitle = My.Resources.sSetHardwareOptions
				strObj = My.Resources.sXYZObj
				strDesc = String.Format(My.Resources.sSetHardwareOptionsDesc, strObj)
			Case 4
				strTitle = My.Resources.sSelectLenses
				strDesc = My.Resources.sSelectLensesDesc
			Case 5
				strTitle = My.Resources.sCalMethods
				strDesc = My.Resources.sCalMethodsDesc
				m_bIgnoreCalChange = False
				tabsCalibrations.SelectedTabIndex = 0
			Case 6
				strTitle = My.Resources.sGenerateCalibrations
				strDesc = My.Resources.sGenerateCalibrationsDesc
				' On this page Back and Next walk the calibration steps. The step tabs change only
				' while m_bIgnoreCalChange is briefly cleared.
				m_bInCalibrations = True
				m_bIgnoreCalChange = True
			Case 7
				strTitle = My.Resources.sSummary
				strDesc = My.Resources.sSummaryDesc
		End Select
		lblPageTitle.Text = strTitle
		lblPageDescription.Text = strDesc
		btnBack.Enabled = lIndex > 0
		btnNext.Enabled = lIndex < 7
		' Welcome and cameras both show 0, and each later page adds 20. For example, lenses (4)
		' shows 60.
		lProgress = (lIndex - 1) * 20
		If lProgress < 0 Then
			lProgress = 0
		End If
		pbProgress.Value = lProgress
	End Sub

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Validates the page being left and prepares the page being shown
	''' </summary>
	''' ----------------------------------------------------------------------------
	Private Sub tabsWizard_SelectedTabChanging(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangingEventArgs) Handles tabsWizard.SelectedTabChanging
		' Before construction finishes, tab changes pass through without validation.
		If Not m_bInitialized Then
			Exit Sub
		End If
		' From the end of setup until the first page is shown, every change is refused.
		If m_bIgnoreChange Then
			e.Cancel = True
			Exit Sub
		End If

	Dim lOldIndex As Integer

		lOldIndex = 0
		' With no previous tab, the move counts as leaving the welcome page.
		If e.OldValue IsNot Nothing Then
			lOldIndex = e.OldValue.Tag
		End If
		Select Case lOldIndex
			Case 0
				e.Cancel = Not ValidateWelcome(False)
			Case 1
				e.Cancel = Not ValidateCameras()
			Case 2
				e.Cancel = Not ValidateHardware()
			Case 3
				e.Cancel = Not ValidateOptions()
			Case 4
				e.Cancel = Not ValidateLenses()
			Case 5
				e.Cancel = Not ValidateCalibrationMethods()
			Case 6
				e.Cancel = Not ValidateCalibrations()
			Case 7
				' Leaving the summary sets the button text back to Finish.
				btnFinishCancel.Text = My.Resources.sFinish
		End Select
		' A failed validation refuses only a forward move; Back always leaves the page.
		If e.NewValue.Tag < lOldIndex Then e.Cancel = False
		' Leaving a disabled page is always refused, whatever its validation returned.
		If Not m_aEnabled(lOldIndex) Then
			e.Cancel = True
		End If

		' Cancelling does not stop this block, so the target page is still prepared when the move
		' has been refused.
		Select Case e.NewValue.Tag
			Case TabIndices.cTabWelcome
			Case TabIndices.cTabCameras
				BeforeDisplayCameras()
			Case TabIndices.cTabHardware
				BeforeDisplayHardware()
			Case TabIndices.cTabHardwareOptions
				BeforeDisplayOptions()
			Case TabIndices.cTabLenses
				BeforeDisplayLenses()
			Case TabIndices.cTabMethods
				BeforeDisplayCalMethods()
			Case TabIndices.cTabCalibrations
				' Only a forward move resets to the first calibration step and picks the camera.
				' Returning from the summary keeps the current step.
				If e.NewValue.Tag > e.OldValue.Tag Then
					tabsCalibrations.SelectedTabIndex = 0
					SetCurCalibCamera()
				End If
				BeforeDisplayCalibrations()
			Case TabIndices.cTabSummary
				BeforeDisplaySummary()
				' Forcing Cancel to False lets the summary open even when the page being left
				' failed validation or is disabled. Finish/Cancel relies on this to jump straight
				' to it.
				e.Cancel = False
		End Select
	End Sub

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Moves to the previous enabled page
	''' </summary>
	''' ----------------------------------------------------------------------------
	Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
	Dim lStep As Integer = 1

		If m_bInCalibrations Then
			Dim lCalIndex As Integer = tabsCalibrations.SelectedTabIndex - 1
			If lCalIndex >= 0 Then
				' Disabled steps are skipped. Stepping back from the first step leaves the
				' calibrations page for the previous wizard page.
				Do While Not m_aCalEnabled(lCalIndex)
					lCalIndex -= 1
				Loop
				If lCalIndex >= 0 Then
					m_bIgnoreCalChange = False
					tabsCalibrations.SelectedTabIndex = lCalIndex
					m_bIgnoreCalChange = True
					Exit Sub
				End If
			End If
			m_bInCalibrations = False
		End If
		' Without microscopy, hardware and options are hidden, so lenses jumps back three pages to
		' cameras.
		If Not m_bSupportsMicroscopy And tabsWizard.SelectedTabIndex = 4 Then
			lStep = 3
		End If
		tabsWizard.SelectedTabIndex = tabsWizard.SelectedTabIndex - lStep
	End Sub

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Moves to the next enabled page
	''' </summary>
	''' ----------------------------------------------------------------------------
	Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
	Dim lIndex As Integer = tabsWizard.SelectedTabIndex
	Dim lStep As Integer

		If m_bInCalibrations Then
			Dim lCalIndex As Integer = tabsCalibrations.SelectedTabIndex
			' Step 4 is the last calibration step. Done moves past it and leaves for the next
			' wizard page. Derived generates and stays on this step. Either continue option
			' restarts at step 0, and continue camera picks a camera first.
			If lCalIndex = 4 Then
				If rbDone.Checked Then
					lCalIndex += 1
				Else
					If rbGenerateDerived.Checked Then
						CalibrateDerived()
						BeforeDisplayCalibrations()
						Exit Sub
					End If
					If rbContinueCamera.Checked Then
						SetCurCalibCamera()
					End If
					m_bIgnoreCalChange = False
					tabsCalibrations.SelectedTabIndex = 0
					m_bIgnoreCalChange = True
					Exit Sub
				End If
			Else
				lCalIndex += 1
			End If
			If lCalIndex <= 4 Then
				' Disabled steps are skipped. Running past step 4 leaves the calibrations page.
				Do While Not m_aCalEnabled(lCalIndex)
					lCalIndex += 1
				Loop
				If lCalIndex <= 4 Then
					m_bIgnoreCalChange = False
					tabsCalibrations.SelectedTabIndex = lCalIndex
					m_bIgnoreCalChange = True
					Exit Sub
				End If
			End If
			m_bInCalibrations = False
		End If

		lStep = 1
		' Without microscopy, hardware and options are hidden, so cameras jumps three pages to
		' lenses. Lenses is enabled here because the skipped pages never run.
		If Not m_bSupportsMicroscopy And lIndex = 1 Then
			lStep = 3
			EnableDisableTab(4, True)
		End If
		' If the target page is not yet enabled, the current page is validated again and its
		' tooltip refreshed. The changing handler still decides whether the move happens.
		If Not m_aEnabled(lIndex + lStep) Then
			Select Case lIndex
				Case 0
					ValidateWelcome(False)
				Case 1
					ValidateCameras()
				Case 2
					ValidateHardware()
				Case 3
					ValidateOptions()
				Case 4
					ValidateLenses()
				Case 5
					ValidateCalibrationMethods()
				Case 6
					ValidateCalibrations()
			End Select
			UpdateTabTooltips(lIndex)
		End If
		tabsWizard.SelectedTabIndex = lIndex + lStep
	End Sub

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Closes the wizard from the first or last page, otherwise jumps to the summary
	''' </summary>
	''' ----------------------------------------------------------------------------
	Private Sub btnFinishCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFinishCancel.Click
	' On the summary or welcome page the button closes with OK. On any other page it validates the
	' options and opens the summary.
	Dim bClose As Boolean = tabsWizard.SelectedTabIndex = 7

		If Not bClose AndAlso tabsWizard.SelectedTabIndex = 0 Then
			bClose = True
		End If
		If bClose Then
			DialogResult = System.Windows.Forms.DialogResult.OK
			Close()
			Exit Sub
		End If
		ValidateOptions()
		' The summary must be enabled before it is selected. The changing handler lets the move
		' through regardless.
		EnableDisableTab(7, True)
		tabsWizard.SelectedTabIndex = 7
	End Sub

#End Region

End Class
