' Presents capture controls for one camera as a stack of collapsible sections, each paired with a
' header button whose click shows or hides it. When the host application changes, the panel looks
' for the device whose name equals its control key and opens it. It then initializes every section
' against that device and hides the sections that fail to initialize. With no device, it shows a
' not-found message in place of the live and snap buttons. Collapse states go to and come back
' from the application settings, visibility or size changes recompute the scrollable height, and
' activating the panel reopens the found device.
#Region "Imports"
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application

#End Region

Public Class McCapturePanel
    Inherits McUserControlPanel

#Region "Members"
    ''' <summary>
    ''' Index of the device matched in ApplicationWillChange, or -1 when none matched;
    ''' PanelActivated reopens the device only when this is zero or more.
    ''' </summary>
    Private m_iDeviceIndex As Integer
#End Region

#Region "Properties"
    ''' <summary>
    ''' Held WithEvents so ControlAdded reaches this panel. It is set to the new application's panel
    ''' collection and cleared to Nothing when the application goes away.
    ''' </summary>
    Private WithEvents m_mcPanels As McPanels
#End Region

#Region "Methods"

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        bxEnableSimulation.Text = My.Resources.sEnableSimulation
        SetSuperToolTip(bxEnableSimulation, "DefName", Nothing, My.Resources.sEnableSimulationInfo, "")
        SetSuperToolTip(btnLive, My.Resources.sLivePreview, My.Resources.RscCameras.live_32, My.Resources.SuperToolTips.sLivePreviewInfo, "")
        SetSuperToolTip(btnSnap, My.Resources.sSnapImage, My.Resources.RscCameras.snap_32, My.Resources.SuperToolTips.sSnapImageInfo, "")
    End Sub
#End Region

#Region "Load & Save Settings"
    ''' <summary>
    ''' Collapses a section by calling its click handler. That handler toggles rather than sets, so
    ''' this relies on the section being expanded at this point, as ApplicationWillChange leaves
    ''' every section that initialized. Sections whose button is hidden are skipped, so a section
    ''' that failed to initialize stays hidden. When no value is stored, the main and advanced
    ''' sections default to expanded and all the others to collapsed.
    ''' </summary>
    Public Overrides Sub LoadSettings(ByVal mcApplication As Interop.McApplication)
        ' Same store and keys as SaveSettings; a key written there as True is read here as
        ' collapsed.
        Dim mcSettings As McSettings = mcApplication.Settings("Application", My.Resources._sModule)

        If mcSettings.Get("MainControlCollapsed", False) Then
            If bxMainControl.Visible Then bxMainControl_Click(bxMainControl, New EventArgs)
        End If

        If mcSettings.Get("AdvEnhanceCollapsed", False) Then
            If bxAdvEnhance.Visible Then bxAdvEnhance_Click(bxAdvEnhance, New EventArgs)
        End If

        If mcSettings.Get("TimeLapseCollapsed", True) Then
            If bxTimeLapse.Visible Then bxTimeLapse_Click(bxTimeLapse, New EventArgs)
        End If

        If mcSettings.Get("RegionsCollapsed", True) Then
            If bxRegions.Visible Then bxRegions_Click(bxRegions, New EventArgs)
        End If

        If mcSettings.Get("WhiteBalCollapsed", True) Then
            If bxWhiteBal.Visible Then bxWhiteBal_Click(bxWhiteBal, New EventArgs)
        End If

        If mcSettings.Get("TriggerCollapsed", True) Then
            If bxTrigger.Visible Then bxTrigger_Click(bxTrigger, New EventArgs)
        End If

        If mcSettings.Get("EvolveCollapsed", True) Then
            If bxEvolve.Visible Then bxEvolve_Click(bxEvolve, New EventArgs)
        End If

        If mcSettings.Get("CustomCollapsed", True) Then
            If bxCustom.Visible Then bxCustom_Click(bxCustom, New EventArgs)
        End If

        If mcSettings.Get("CaptNameOptionsCollapsed", True) Then
            If bxCaptNameOptions.Visible Then bxCaptNameOptions_Click(bxCaptNameOptions, New EventArgs)
        End If

        If mcSettings.Get("CaptFileOptionsCollapsed", True) Then
            If bxCaptFileOptions.Visible Then bxCaptFileOptions_Click(bxCaptFileOptions, New EventArgs)
        End If

        If mcSettings.Get("CaptDBOptionsCollapsed", True) Then
            If bxCaptDBOptions.Visible Then bxCaptDBOptions_Click(bxCaptDBOptions, New EventArgs)
        End If

        If mcSettings.Get("DateTimeOptionsCollapsed", True) Then
            If bxDateTimeOptions.Visible Then bxDateTimeOptions_Click(bxDateTimeOptions, New EventArgs)
        End If

        If mcSettings.Get("SettingFilesCollapsed", True) Then
            If bxSettingFiles.Visible Then bxSettingFiles_Click(bxSettingFiles, New EventArgs)
        End If

        ' The base settings load only after the section states are applied.
        MyBase.LoadSettings(mcApplication)
    End Sub

    ''' <summary>
    ''' Stores each section's collapsed state as the inverse of its visibility. For example, a
    ''' hidden time-lapse body under a shown button writes TimeLapseCollapsed = True. A section
    ''' whose button is hidden did not initialize, so its stored value is left as it was rather than
    ''' overwritten.
    ''' </summary>
    Public Overrides Sub SaveSettings(ByVal mcApplication As Interop.McApplication)
        Dim mcSettings As McSettings = mcApplication.Settings("Application", My.Resources._sModule)

        If bxMainControl.Visible Then
            mcSettings.Set("MainControlCollapsed", Not mcMainControl.Visible)
        End If

        If bxAdvEnhance.Visible Then
            mcSettings.Set("AdvEnhanceCollapsed", Not mcAdvEnhance.Visible)
        End If

        If bxTimeLapse.Visible Then
            mcSettings.Set("TimeLapseCollapsed", Not mcTimeLapse.Visible)
        End If

        If bxRegions.Visible Then
            mcSettings.Set("RegionsCollapsed", Not mcRegions.Visible)
        End If

        If bxWhiteBal.Visible Then
            mcSettings.Set("WhiteBalCollapsed", Not mcWhiteBal.Visible)
        End If

        If bxTrigger.Visible Then
            mcSettings.Set("TriggerCollapsed", Not mcTrigger.Visible)
        End If

        If bxEvolve.Visible Then
            mcSettings.Set("EvolveCollapsed", Not mcEvolve.Visible)
        End If

        If bxCustom.Visible Then
            mcSettings.Set("CustomCollapsed", Not mcCustom.Visible)
        End If

        If bxCaptNameOptions.Visible Then
            mcSettings.Set("CaptNameOptionsCollapsed", Not mcCaptNameOptions.Visible)
        End If

        If bxCaptFileOptions.Visible Then
            mcSettings.Set("CaptFileOptionsCollapsed", Not mcCaptFileOptions.Visible)
        End If

        If bxCaptDBOptions.Visible Then
            mcSettings.Set("CaptDBOptionsCollapsed", Not mcCaptDBOptions.Visible)
        End If

        If bxDateTimeOptions.Visible Then
            mcSettings.Set("DateTimeOptionsCollapsed", Not mcDateTimeOptions.Visible)
        End If

        If bxSettingFiles.Visible Then
            mcSettings.Set("SettingFilesCollapsed", Not mcSettingFiles.Visible)
        End If

        MyBase.SaveSettings(mcApplication)
    End Sub
#End Region

    ''' <summary>
    ''' Only expanded sections are refreshed, so collapsed or unavailable ones are skipped; the base
    ''' refresh runs last.
    ''' </summary>
    Public Overrides Sub Refresh()

        If mcCustom.Visible Then
            mcCustom.Refresh()
        End If

        If mcEvolve.Visible Then
            mcEvolve.Refresh()
        End If

        If mcTrigger.Visible Then
            mcTrigger.Refresh()
        End If

        If mcAdvEnhance.Visible Then
            mcAdvEnhance.Refresh()
        End If

        If mcCaptDBOptions.Visible Then
            mcCaptDBOptions.Refresh()
        End If

        If mcCaptFileOptions.Visible Then
            mcCaptFileOptions.Refresh()
        End If

        If mcCaptNameOptions.Visible Then
            mcCaptNameOptions.Refresh()
        End If

        If mcDateTimeOptions.Visible Then
            mcDateTimeOptions.Refresh()
        End If

        If mcMainControl.Visible Then
            mcMainControl.Refresh()
        End If

        If mcRegions.Visible Then
            mcRegions.Refresh()
        End If

        If mcSettingFiles.Visible Then
            mcSettingFiles.Refresh()
        End If

        If mcTimeLapse.Visible Then
            mcTimeLapse.Refresh()
        End If

        If mcWhiteBal.Visible Then
            mcWhiteBal.Refresh()
        End If

        MyBase.Refresh()
    End Sub

#End Region

#Region "Control's Events"

    ''' <summary>
    ''' Writes the flag to the module's "Global" settings, the same store read when deciding whether
    ''' to offer this button. The button hides itself so it cannot be clicked again, and the
    ''' camera's panel replaces this one.
    ''' </summary>
    Private Sub bxEnableSimulation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxEnableSimulation.Click
        ' This store is addressed module first and then "Global", unlike the "Application" store
        ' that holds the collapse states.
        CType(m_mcApplication.Settings(My.Resources._sModule, "Global"), Interop.IMcSettings).Set("EnableSimulation", True)
        bxEnableSimulation.Visible = False
        ' The camera is listed now, so its panel is opened anew in place of this one.
        Dim mcCaptureControl As McAddInCaptureControls = m_mcApplication.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls")
        ' The two calls differ only in their last argument, True first and then False; rebuilding
        ' the panels goes through the capture add-in rather than through this control.
        mcCaptureControl.LoadAllCaptControlPanels(-1, False, True)
        mcCaptureControl.LoadAllCaptControlPanels(-1, False, False)
    End Sub

    ''' <summary>
    ''' Toggles the section's visibility and sets the arrow image to match: DownDown when collapsed,
    ''' UpUp when expanded. The visibility change raises VisibleChanged, which recomputes the scroll
    ''' height. LoadSettings also calls this directly to collapse a section. The handlers below
    ''' repeat the same pattern for their own section.
    ''' </summary>
    Private Sub bxMainControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxMainControl.Click
        If mcMainControl.Visible Then
            mcMainControl.Visible = False
            bxMainControl.Image = My.Resources.DownDown
        Else
            mcMainControl.Visible = True
            bxMainControl.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxAdvEnhance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxAdvEnhance.Click
        If mcAdvEnhance.Visible Then
            mcAdvEnhance.Visible = False
            bxAdvEnhance.Image = My.Resources.DownDown
        Else
            mcAdvEnhance.Visible = True
            bxAdvEnhance.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxTimeLapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxTimeLapse.Click
        If mcTimeLapse.Visible Then
            mcTimeLapse.Visible = False
            bxTimeLapse.Image = My.Resources.DownDown
        Else
            mcTimeLapse.Visible = True
            bxTimeLapse.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxRegions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxRegions.Click
        If mcRegions.Visible Then
            mcRegions.Visible = False
            bxRegions.Image = My.Resources.DownDown
        Else
            mcRegions.Visible = True
            bxRegions.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxWhiteBal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxWhiteBal.Click
        If mcWhiteBal.Visible Then
            mcWhiteBal.Visible = False
            bxWhiteBal.Image = My.Resources.DownDown
        Else
            mcWhiteBal.Visible = True
            bxWhiteBal.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxTrigger.Click
        If mcTrigger.Visible Then
            mcTrigger.Visible = False
            bxTrigger.Image = My.Resources.DownDown
        Else
            mcTrigger.Visible = True
            bxTrigger.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxEvolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxEvolve.Click
        If mcEvolve.Visible Then
            mcEvolve.Visible = False
            bxEvolve.Image = My.Resources.DownDown
        Else
            mcEvolve.Visible = True
            bxEvolve.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxCustom.Click
        If mcCustom.Visible Then
            mcCustom.Visible = False
            bxCustom.Image = My.Resources.DownDown
        Else
            mcCustom.Visible = True
            bxCustom.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxCaptNameOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxCaptNameOptions.Click
        If mcCaptNameOptions.Visible Then
            mcCaptNameOptions.Visible = False
            bxCaptNameOptions.Image = My.Resources.DownDown
        Else
            mcCaptNameOptions.Visible = True
            bxCaptNameOptions.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxCaptFileOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxCaptFileOptions.Click
        If mcCaptFileOptions.Visible Then
            mcCaptFileOptions.Visible = False
            bxCaptFileOptions.Image = My.Resources.DownDown
        Else
            mcCaptFileOptions.Visible = True
            bxCaptFileOptions.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxCaptDBOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxCaptDBOptions.Click
        If mcCaptDBOptions.Visible Then
            mcCaptDBOptions.Visible = False
            bxCaptDBOptions.Image = My.Resources.DownDown
        Else
            mcCaptDBOptions.Visible = True
            bxCaptDBOptions.Image = My.Resources.UpUp
        End If
    End Sub

    Private Sub bxDateTimeOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxDateTimeOptions.Click
        If mcDateTimeOptions.Visible Then
            mcDateTimeOptions.Visible = False
            bxDateTimeOptions.Image = My.Resources.DownDown
        Else
            mcDateTimeOptions.Visible = True
            bxDateTimeOptions.Image = My.Resources.UpUp
        End If
    End Sub

    ''' <summary>
    ''' Adding a section needs a toggle handler like this one. It also needs entries in
    ''' LoadSettings, SaveSettings, Refresh and both Handles lists, plus an Init block in
    ''' ApplicationWillChange.
    ''' </summary>
    Private Sub bxSettingFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bxSettingFiles.Click
        If mcSettingFiles.Visible Then
            mcSettingFiles.Visible = False
            bxSettingFiles.Image = My.Resources.DownDown
        Else
            mcSettingFiles.Visible = True
            bxSettingFiles.Image = My.Resources.UpUp
        End If
    End Sub

    ''' <summary>
    ''' A section's height can change while it stays visible, so size changes rerun the same height
    ''' sum.
    ''' </summary>
    Private Sub Control_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mcSettingFiles.SizeChanged, mcDateTimeOptions.SizeChanged, mcCaptFileOptions.SizeChanged, _
        mcCaptDBOptions.SizeChanged, mcCaptNameOptions.SizeChanged, mcCustom.SizeChanged, _
        mcEvolve.SizeChanged, mcTrigger.SizeChanged, mcAdvEnhance.SizeChanged, mcMainControl.SizeChanged, _
        mcRegions.SizeChanged, mcTimeLapse.SizeChanged, mcWhiteBal.SizeChanged

        Control_VisibleChanged(sender, e)
    End Sub

    Private Sub Control_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mcSettingFiles.VisibleChanged, mcDateTimeOptions.VisibleChanged, mcCaptFileOptions.VisibleChanged, _
        mcCaptDBOptions.VisibleChanged, mcCaptNameOptions.VisibleChanged, mcCustom.VisibleChanged, _
        mcEvolve.VisibleChanged, mcTrigger.VisibleChanged, mcAdvEnhance.VisibleChanged, mcMainControl.VisibleChanged, _
        mcRegions.VisibleChanged, mcTimeLapse.VisibleChanged, mcWhiteBal.VisibleChanged

        ' Sums the heights of all visible controls placed directly in panelEx, header buttons
        ' included, and uses the total as the minimum scroll height with a fixed width of 280. For
        ' example, two visible 24-pixel buttons and one 150-pixel section give 280 x 198, so a
        ' scroll bar appears once the panel is shorter than 198.
        Dim iHeight As Integer = 0
        Dim ctri As Control

        For Each ctri In panelEx.Controls
            If ctri.Visible Then iHeight += ctri.Height
        Next
        AutoScrollMinSize = New Size(280, iHeight)
    End Sub

    ''' <summary>
    ''' Rebuilds the panel for the incoming application; when that is Nothing, only the command
    ''' bindings and the panel collection are dropped. The matched device is opened before the
    ''' sections initialize, so they receive the opened device.
    ''' </summary>
    Private Sub McCapturePanel_ApplicationWillChange(ByVal mcApplication As Interop.McApplication, ByVal mcNewApplication As Interop.McApplication) Handles Me.ApplicationWillChange

        If Not mcNewApplication Is Nothing Then
            Dim mcCaptureControl As McAddInCaptureControls = mcNewApplication.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls")
            Dim CurrentDevicesInfo As ArrayList = mcCaptureControl.CurrentDevicesInfo
            Dim deviceCurrent As QuavoFen.IQL.Capture.McCaptDevice = Nothing
            Dim deviceKey As String = ControlKey
            Dim bSimulation As Boolean = False

            ' Live and snap start bound and visible and are hidden again below if no device
            ' matches. The message and simulation button start hidden for the same reason.
            btnLive.Command = mcNewApplication.Commands("CameraPreview")
            btnSnap.Command = mcNewApplication.Commands("CameraSnap")
            btnLive.Visible = True
            btnSnap.Visible = True

            lxMessage.Visible = False
            bxEnableSimulation.Visible = False

            ' UserParams acts as the simulation flag only when it holds a Boolean; any other value
            ' leaves it False.
            If Not UserParams Is Nothing AndAlso TypeOf (UserParams) Is Boolean Then
                bSimulation = UserParams
            End If

            ' Reset before the search so an index from a previous application does not survive
            ' when no device matches.
            m_iDeviceIndex = -1
            For Each device As CaptureDeviceInfo In CurrentDevicesInfo
                ' The key is the camera name, falling back to the extended name when the camera
                ' name is empty. A device with CameraName "" and ExtendedName "Cam B" matches only
                ' a ControlKey of "Cam B".
                Dim sKey As String = IIf(device.CameraName.Length > 0, device.CameraName, device.ExtendedName)
                If sKey = deviceKey Then
                    m_iDeviceIndex = device.DeviceIndex
                    ' The device is opened before GetDevice fetches it, and Exit For keeps only
                    ' the first match if several devices share a key.
                    mcCaptureControl.OpenDevice(m_iDeviceIndex, True)
                    deviceCurrent = mcCaptureControl.GetDevice(m_iDeviceIndex)
                    Exit For
                End If
            Next

            If deviceCurrent Is Nothing Then
                lxMessage.Image = My.Resources.camera_cancel_32
                ' A key of "Simulation" gets the plain not-found text; any other key is formatted
                ' into the message.
                lxMessage.Text = IIf(ControlKey = "Simulation", My.Resources.sCameraNotFound, String.Format(My.Resources.sCameraNotFoundFormat, deviceKey))
                lxMessage.Visible = True

                ' The simulation button is offered only while EnableSimulation in the module's
                ' "Global" settings is unset or False.
                bxEnableSimulation.Visible = (Not CBool(CType(mcNewApplication.Settings(My.Resources._sModule, "Global"), Interop.IMcSettings).Get("EnableSimulation", False)))

                btnLive.Visible = False
                btnSnap.Visible = False
            End If


            ' Every section is initialized even when deviceCurrent is Nothing, and Init's result
            ' decides whether both its button and its body show. Sections therefore start expanded
            ' here, and LoadSettings later collapses those stored as collapsed. ExpandableButton
            ' links each section to its header button.
            Dim bIsCompleteInit As Boolean = mcMainControl.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcMainControl.ExpandableButton = bxMainControl
            bxMainControl.Visible = bIsCompleteInit
            mcMainControl.Visible = bIsCompleteInit

            bIsCompleteInit = mcAdvEnhance.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcAdvEnhance.ExpandableButton = bxAdvEnhance
            bxAdvEnhance.Visible = bIsCompleteInit
            mcAdvEnhance.Visible = bIsCompleteInit

            bIsCompleteInit = mcRegions.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcRegions.ExpandableButton = bxRegions
            bxRegions.Visible = bIsCompleteInit
            mcRegions.Visible = bIsCompleteInit

            bIsCompleteInit = mcTimeLapse.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcTimeLapse.ExpandableButton = bxTimeLapse
            bxTimeLapse.Visible = bIsCompleteInit
            mcTimeLapse.Visible = bIsCompleteInit

            bIsCompleteInit = mcWhiteBal.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcWhiteBal.ExpandableButton = bxWhiteBal
            bxWhiteBal.Visible = bIsCompleteInit
            mcWhiteBal.Visible = bIsCompleteInit

            bIsCompleteInit = mcTrigger.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcTrigger.ExpandableButton = bxTrigger
            bxTrigger.Visible = bIsCompleteInit
            mcTrigger.Visible = bIsCompleteInit

            bIsCompleteInit = mcEvolve.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcEvolve.ExpandableButton = bxEvolve
            bxEvolve.Visible = bIsCompleteInit
            mcEvolve.Visible = bIsCompleteInit

            bIsCompleteInit = mcCustom.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcCustom.ExpandableButton = bxCustom
            bxCustom.Visible = bIsCompleteInit
            mcCustom.Visible = bIsCompleteInit

            bIsCompleteInit = mcCaptNameOptions.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcCaptNameOptions.ExpandableButton = bxCaptNameOptions
            bxCaptNameOptions.Visible = bIsCompleteInit
            mcCaptNameOptions.Visible = bIsCompleteInit

            bIsCompleteInit = mcCaptFileOptions.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcCaptFileOptions.ExpandableButton = bxCaptFileOptions
            bxCaptFileOptions.Visible = bIsCompleteInit
            mcCaptFileOptions.Visible = bIsCompleteInit

            bIsCompleteInit = mcCaptDBOptions.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcCaptDBOptions.ExpandableButton = bxCaptDBOptions
            bxCaptDBOptions.Visible = bIsCompleteInit
            mcCaptDBOptions.Visible = bIsCompleteInit

            bIsCompleteInit = mcWhiteBal.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcWhiteBal.ExpandableButton = bxWhiteBal
            bxWhiteBal.Visible = bIsCompleteInit
            mcWhiteBal.Visible = bIsCompleteInit

            bIsCompleteInit = mcDateTimeOptions.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcDateTimeOptions.ExpandableButton = bxDateTimeOptions
            bxDateTimeOptions.Visible = bIsCompleteInit
            mcDateTimeOptions.Visible = bIsCompleteInit

            bIsCompleteInit = mcSettingFiles.Init(mcNewApplication, mcCaptureControl, deviceCurrent, bSimulation)
            mcSettingFiles.ExpandableButton = bxSettingFiles
            bxSettingFiles.Visible = bIsCompleteInit
            mcSettingFiles.Visible = bIsCompleteInit


            ' The cast reaches Panels, and assigning the WithEvents field rebinds ControlAdded to
            ' the new collection.
            m_mcPanels = CType(mcNewApplication, McApplication).Panels

        Else
            ' Commands are detached so the buttons no longer point at the outgoing application.
            btnLive.Command = Nothing
            btnSnap.Command = Nothing

            m_mcPanels = Nothing
        End If
    End Sub

    Private Sub McCapturePanel_PanelActivated() Handles Me.PanelActivated
        ' The device is reopened only when ApplicationWillChange found one; otherwise activation
        ' does nothing.
        If Not m_mcApplication Is Nothing And m_iDeviceIndex >= 0 Then
            Dim mcCaptureControl As McAddInCaptureControls = m_mcApplication.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls")
            mcCaptureControl.OpenDevice(m_iDeviceIndex, True)
        End If
    End Sub

    ''' <summary>
    ''' ControlAdded fires for controls added to the collection. Only this panel's own addition sets
    ''' a tab icon, under the key it was added with.
    ''' </summary>
    Private Sub m_mcPanels_ControlAdded(ByVal control As System.Windows.Forms.Control, ByVal key As String) Handles m_mcPanels.ControlAdded
        If control Is Me Then
            m_mcPanels.SetTabIcon(key, My.Resources.camera_32)
        End If
    End Sub

#End Region

End Class
