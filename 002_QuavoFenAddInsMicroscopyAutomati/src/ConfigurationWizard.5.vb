' Prepares each wizard page just before it is shown and checks each page when the user leaves it.
' The BeforeDisplay methods rebuild labels, tooltips and trees from state the form shares, such as
' m_CalibrationMethod, m_Units, m_NewCals, m_AutoConfiguration and m_Automation. The Validate
' functions test a condition and call EnableDisableTab so that the next tab index can be reached.
' In the calibration tab, the intro step decides which later sub-steps are reachable, and later
' steps read what earlier ones stored. Microscopy hardware state comes from m_AutoConfiguration,
' which ValidatePagesOnInit initializes and loads from MicroscopyConfiguration.xml in the
' application data folder.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar.Controls
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Configuration
Imports QuavoFen.Commands.Hardware
Imports QuavoFen.Commands.Capture
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Addins.Measurements
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Addins.SystemSettings
Imports QuavoFen.Addins.Capture

#End Region

Partial Public Class ConfigurationWizard
    Inherits System.Windows.Forms.Form

#Region "Tab Imaging"

#Region "Event Handlers"

#End Region

#Region "Panel events handler"

#End Region

#End Region

#Region "Tab Calibrations"

#Region "Properties"

#End Region

#Region "Event Handlers"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Refreshes whichever calibration sub-tab is selected. Index 0 is the intro, 1 capture, 2
    ''' measurement, 3 known data and 4 results. The intro branch sets which later sub-tabs are
    ''' enabled for the chosen method. The later branches depend on the units, lens and calibrations
    ''' that earlier steps left in the form's fields.
    ''' </summary>
    Private Sub BeforeDisplayCalibrations()
        Dim nTabIndex As Integer = tabsCalibrations.SelectedTabIndex
        ' Only the predictive method clears this flag. It then swaps the single-lens combo box for
        ' the lens list and uses the plural lens prompt.
        Dim bHasLenseTab As Boolean = True
        Select Case nTabIndex
            Case 0 ' Welcome
                ' Each visit to the intro first enables all five sub-tabs, and the method's case
                ' then turns off the steps it does not use. For example, micrometer leaves only
                ' measurement (2) off, and stage movement turns off both measurement (2) and known
                ' data (3).
                m_aCalEnabled(0) = True
                m_aCalEnabled(1) = True
                m_aCalEnabled(2) = True
                m_aCalEnabled(3) = True
                m_aCalEnabled(4) = True
                lblCalIntroSelLenses.Text = My.Resources.sCalIntroSelectLens
                Select Case m_CalibrationMethod
                    Case CalibrationMethods.cCalMicrometer
                        lblCalTitle.Text = My.Resources.sCalTitleMicrometer
                        lblCalIntro.Text = My.Resources.sCalIntroMicrometer

                        m_aCalEnabled(2) = False
                        ' Choosing the micrometer method resets the working units to micrometers.
                        ' The known-data and measurement steps later select this unit in their
                        ' combo boxes.
                        m_Units = mcSpatialUnit.msuMicrometer

                    Case CalibrationMethods.cCalPredictive
                        lblCalTitle.Text = My.Resources.sCalTitlePredictive
                        lblCalIntro.Text = My.Resources.sCalIntroPredictive
                        lblCalIntroSelLenses.Text = My.Resources.sCalIntroSelectLenses
                        ' Predictive skips capture and measurement, so the user goes from the
                        ' intro straight to known data and then to results.
                        m_aCalEnabled(1) = False
                        m_aCalEnabled(2) = False
                        bHasLenseTab = False

                    Case CalibrationMethods.cCalMeasure
                        lblCalTitle.Text = My.Resources.sCalTitleMeasure
                        lblCalIntro.Text = My.Resources.sCalIntroMeasure

                        ' Measure keeps capture and measurement but has no known-data step. The
                        ' feature size is entered on the measurement sub-tab instead.
                        m_aCalEnabled(3) = False

                    Case CalibrationMethods.cCalStageMovement
                        lblCalTitle.Text = My.Resources.sCalTitleStageMovement
                        lblCalIntro.Text = My.Resources.sCalIntroStageMovement

                        m_aCalEnabled(3) = False
                        m_aCalEnabled(2) = False

                End Select

                ' The flag is raised while the tab items' Enabled states change, so handlers that
                ' test m_bIgnoreChange can ignore these programmatic changes. It is cleared right
                ' after.
                m_bIgnoreChange = True
                tiIntro.Enabled = m_aCalEnabled(0)
                tiCapture.Enabled = m_aCalEnabled(1)
                tiMeasure.Enabled = m_aCalEnabled(2)
                tiData.Enabled = m_aCalEnabled(3)
                tiReview.Enabled = m_aCalEnabled(4)
                m_bIgnoreChange = False

                ' The selection is forced back to the intro both before and after the lens
                ' controls are swapped, so the wizard stays on step 0 after this refresh.
                tabsCalibrations.SelectedTabIndex = 0
                If (bHasLenseTab) Then
                    cbLenses.Visible = True
                    ipLensesList.Visible = False
                Else
                    cbLenses.Visible = False
                    ipLensesList.Visible = True
                End If

                tabsCalibrations.SelectedTabIndex = 0
                FillLenses()
            Case 1 ' Capture
                Select Case m_CalibrationMethod
                    Case CalibrationMethods.cCalMicrometer
                        lblCalCaptureTitle.Text = My.Resources.sCalCaptTitleMicro
                        lblCalCaptPrevPrompt.Text = My.Resources.sCalCaptMicrometerPrompt

                    Case CalibrationMethods.cCalMeasure
                        lblCalCaptureTitle.Text = My.Resources.sCalTitleMeasure
                        lblCalCaptPrevPrompt.Text = My.Resources.sCalCaptMeasurePrompt

                    Case CalibrationMethods.cCalStageMovement
                        lblCalCaptureTitle.Text = My.Resources.sCalTitleStageMovement
                        lblCalCaptPrevPrompt.Text = My.Resources.sCalCaptStageMovementPrompt

                End Select

                ' Opens the hardware control panel and then turns on live preview, each through a
                ' one-shot command object that is discarded after Execute.
                Dim controlPanel As New ControlPanel()

                controlPanel.Show = True
                controlPanel.Execute()

                controlPanel = Nothing

                ' starts the preview in the live tab panel.

                Dim preview As New Preview()
                preview.PreviewOn = True
                preview.Execute()
                preview = Nothing

                btnStopPreview.Text = My.Resources.sStopPreview

                ' The objective turret is moved to the active lens only when a lens is active
                ' (index 0 or more), microscopy is supported and the SetPosition command is
                ' registered. SyncObjective itself does no such checks.
                If m_lActiveLensIndex >= 0 Then
                    If m_bSupportsMicroscopy And McApplication.ThisApplication.Commands.Exists("Hardware.Objectives.SetPosition") Then
                        SyncObjective()
                    End If
                End If

            Case 3 'Enter Known Data
                ' bOkay is False only for the predictive method. It toggles between the generic
                ' size entry controls and the predictive control, so exactly one of the two groups
                ' is visible.
                Dim bOkay As Boolean = True
                lblCalDataTitle.Text = My.Resources.sCalDataTitle
                If m_CalibrationMethod = CalibrationMethods.cCalPredictive Then
                    bOkay = False
                End If

                lblCalData.Visible = bOkay
                lblCalDataSize.Visible = bOkay
                mcnSize.Visible = bOkay
                lblCalDataUnits.Visible = bOkay
                lblSizeUnits.Visible = bOkay
                cbUnits.Visible = bOkay
                ctlPredictive.Visible = Not bOkay

                Select Case m_CalibrationMethod
                    Case CalibrationMethods.cCalMicrometer
                        lblCalData.Text = My.Resources.sCalDataMicrometer
                        lblCalDataSize.Text = My.Resources.sLineSpacing
                        mcnSize.Value = m_dfLineSpacing

                    Case CalibrationMethods.cCalPredictive
                        lblCalDataTitle.Text = My.Resources.sCalDataPredictiveTitle
                        ' The predictive control is initialized first and then given the pixel
                        ' size, coupler magnification, zoom and units held by the form.
                        ctlPredictive.InitForm()
                        ctlPredictive.CameraPixelSize = m_dfPixelSize
                        ctlPredictive.CouplerMagnification = m_dfCouplerMagnification
                        ctlPredictive.Zoom = m_dfZoom
                        ctlPredictive.Units = m_Units
                    Case CalibrationMethods.cCalMeasure
                        lblCalData.Text = My.Resources.sCalDataMeasure
                        lblCalDataSize.Text = My.Resources.sFeatureSize
                        mcnSize.Value = m_dfFeatureSize

                    Case CalibrationMethods.cCalStageMovement
                        ' nothing here
                End Select

                ' Unit lists are filled only on first display, so later visits keep the existing
                ' items and select the unit in use (the intro sets micrometers for each lens).
                If cbUnits.Items.Count = 0 Then
                    FillUnits(cbUnits)
                Else
                    ' The index is the offset of m_Units from mcUnitNanometer, so this relies on
                    ' the list holding units in enum order starting with nanometers. A unit equal
                    ' to mcUnitNanometer selects item 0.
                    cbUnits.SelectedIndex = m_Units - mcSpatialUnit.mcUnitNanometer
                End If


            Case 2 ' Measurement

                lblCalMeasTitle.Text = My.Resources.sCalMeasTitle
                ' Measurement uses its own units combo box with the same fill-once, select-later
                ' pattern, and it starts the size box at the stored feature size.
                If cbMeasUnits.Items.Count = 0 Then
                    FillUnits(cbMeasUnits)
                Else
                    cbMeasUnits.SelectedIndex = m_Units - mcSpatialUnit.mcUnitNanometer
                End If

                mcnMeasSize.Value = m_dfFeatureSize

            Case 4 'Calibration Results
                ' When the results come from derived calibrations, m_NewCals is shown as it is,
                ' without regenerating, and the message names the source lens. The flag is cleared
                ' so the next visit regenerates normally.
                If m_bFromDerivedCal Then
                    ' A null list, an empty list or a null first entry each count as failure and
                    ' show the unable-to-calibrate text.
                    If m_NewCals Is Nothing OrElse m_NewCals.Count = 0 OrElse m_NewCals(0) Is Nothing Then
                        lblCalReview.Text = My.Resources.sUnableToCalibrate
                    Else
                        Dim sStr As String
                        If m_NewCals.Count = 1 Then
                            sStr = String.Format(My.Resources.sCalibrationReviewFmt,
                            m_NewCals(0).Name, m_ActiveLens.Name, m_strSourceLens)
                        Else
                            sStr = String.Format(My.Resources.sCalibrationsDerivedFmt,
                                                  m_NewCals.Count, m_strSourceLens)
                        End If
                        lblCalReview.Text = sStr
                    End If
                    m_bFromDerivedCal = False
                Else
                    ' GenerateCalibrations refills m_NewCals from the data gathered in the earlier
                    ' steps. The checks below inspect what it produced.
                    GenerateCalibrations()
                    If m_NewCals Is Nothing OrElse m_NewCals.Count = 0 OrElse m_NewCals(0) Is Nothing Then
                        lblCalReview.Text = My.Resources.sUnableToCalibrate
                    Else
                        Dim sStr As String
                        ' The single-calibration message needs the active lens name. With several
                        ' calibrations, or with no active lens, the count message is used instead;
                        ' for example, three predictive calibrations give sPredictiveCals with 3.
                        If m_NewCals.Count = 1 And (Not m_ActiveLens Is Nothing) Then
                            sStr = String.Format(My.Resources.sCalibrationReviewFmt,
                            m_NewCals(0).Name, m_ActiveLens.Name)
                        Else
                            sStr = String.Format(My.Resources.sPredictiveCals,
                                                  m_NewCals.Count)
                        End If
                        lblCalReview.Text = sStr
                    End If
                End If

                ' Sets the default next action. Deriving calibrations for other lenses is
                ' preferred when FillDerivedLenses finds any. Otherwise the next camera is chosen
                ' if one remains: camera 0 of 2 enables it, camera 1 of 2 does not. Failing both,
                ' Done is chosen.
                Dim nLensCount As Integer = FillDerivedLenses()
                rbGenerateDerived.Enabled = True
                rbContinueLens.Enabled = True
                rbContinueCamera.Enabled = (m_CurCalibCamera < m_NumCameras - 1)

                If nLensCount > 0 Then
                    rbGenerateDerived.Checked = True
                Else
                    If rbContinueCamera.Enabled Then
                        rbContinueCamera.Checked = True
                    Else
                        rbDone.Checked = True
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Moves the objective turret to m_lActiveLensIndex through the hardware SetPosition command.
    ''' Callers check beforehand that the command exists.
    ''' </summary>
    Private Sub SyncObjective()

        Dim cmdSet As New Hardware.Objectives.SetPosition()
        cmdSet.Position = m_lActiveLensIndex
        cmdSet.Execute()
        cmdSet = Nothing
    End Sub

#End Region

#End Region

#Region "Tab Hardware"
#Region "Events"
    ''' <summary>
    ''' Rebuilds the controller tree with one checkable node per available controller and a child
    ''' per component. Each node's Tag holds its automation object. With no auto-configuration, the
    ''' method returns and leaves the tree as it was.
    ''' </summary>
    Private Sub BeforeDisplayHardware()
        If m_AutoConfiguration Is Nothing Then
            Exit Sub
        End If
        Dim controllers As McAutoControllers = m_AutoConfiguration.AvailableControllers
        Dim nControllerCount As Integer = controllers.Count
        atControllers.BeginUpdate()
        ClearTree(atControllers)
        For i As Integer = 0 To nControllerCount - 1
            Dim Cont As McAutoController = controllers(i)
            Dim nodeC As Node = New Node
            nodeC.Tag = Cont
            nodeC.Text = Cont.Name
            nodeC.CheckBoxVisible = True
            Dim bConfigured As Boolean = Cont.IsConfigured

            Dim comps As McAutoComponents = Cont.Components
            Dim nComponents As Integer = comps.Count
            For j As Integer = 0 To nComponents - 1
                Dim comp As McAutoComponent = comps(j)
                Dim node As New Node
                node.Tag = comp
                node.Text = comp.Name
                node.CheckBoxVisible = True
                ' A component is pre-checked only when both its controller and the component
                ' itself are configured. Controllers that are configured are also shown expanded.
                If bConfigured AndAlso comp.Configured Then
                    node.Checked = True
                End If
                comp = Nothing
                nodeC.Nodes.Add(node)
            Next
            If bConfigured Then
                nodeC.Expanded = True
            End If
            Cont = Nothing
            atControllers.Nodes.Add(nodeC)
        Next
        atControllers.EndUpdate()
        ' The controller action buttons and the COM port box start disabled after each rebuild.
        ' Other code enables them when the user interacts with the tree.
        btnHideController.Enabled = False
        btnAutoConfigure.Enabled = False
        btnCOMMOptions.Enabled = False
        cbCOMMPort.Enabled = False
    End Sub
#End Region
#End Region
#Region "Tab Options"
#Region "Events"
    ''' <summary>
    ''' The options page only refills its hardware options each time it is shown.
    ''' </summary>
    Private Sub BeforeDisplayOptions()
        FillHardwareOptions()
    End Sub
#End Region
#End Region

#Region "Tab Summary"

    ''' <summary>
    ''' Rebuilds the read-only summary tree. It has sections for cameras (renamed and removed
    ''' counts), lenses, spatial calibrations and, when available, microscopy hardware. It then
    ''' changes the finish button's caption to Close.
    ''' </summary>
    Private Sub BeforeDisplaySummary()
        atSummary.BeginUpdate()
        ClearTree(atSummary)

        Dim node As Node = New Node
        node.Text = My.Resources.sCameras
        atSummary.Nodes.Add(node)

        Dim nodeC As Node = New Node
        Dim ssStr As String = String.Format(My.Resources.sCamerasFmt, _CaptureControl.CamerasRenamed,
                                          _CaptureControl.CamerasRemoved)
        nodeC.Text = ssStr
        node.Nodes.Add(nodeC)

        ' lenses section
        node = New Node
        node.Text = My.Resources.sLenses
        atSummary.Nodes.Add(node)

        nodeC = New Node
        Dim nCalibratedLenses As Integer = 0
        ' Counts the wizard's lenses that have a calibration in the system-settings lens
        ' calibrations. For example, 4 lenses with 3 calibrated give sLensesFmt(4, 3).
        Dim lensCals As LensCalibrations = Addins.SystemSettings.McSystemSettings.ThisAddin.LensCalibs()
        For Each lens As McLens In m_Lenses

            Dim calib As IMcCalibration = lensCals.GetCal(lens)
            If Not calib Is Nothing Then
                nCalibratedLenses += 1
            End If
        Next

        ssStr = String.Format(My.Resources.sLensesFmt, m_Lenses.Count, nCalibratedLenses)
        nodeC.Text = ssStr
        node.Nodes.Add(nodeC)

        ' calibrations

        node = New Node
        node.Text = My.Resources.sCalibrations
        atSummary.Nodes.Add(node)

        nodeC = New Node
        ssStr = String.Format(My.Resources.sCalibrationsFmt, McApplication.ThisApplication.SpatialCalibs.Count)
        nodeC.Text = ssStr
        node.Nodes.Add(nodeC)

        ' Microscopy controllers
        If m_AutoConfiguration IsNot Nothing Then
            node = New Node
            node.Text = My.Resources.sMicroscopyHardware
            atSummary.Nodes.Add(node)

            Dim confControllers As McAutoControllers = m_AutoConfiguration.ConfiguredControllers

            Dim nControllerCount As Integer = confControllers.Count
            For i As Integer = 0 To nControllerCount - 1
                nodeC = New Node
                Dim Cont As McAutoController = confControllers(i)
                nodeC.Tag = Cont
                nodeC.Text = Cont.Name
                node.Nodes.Add(nodeC)

                Dim comps As McAutoComponents = Cont.Components
                Dim nComponents As Integer = comps.Count
                For j As Integer = 0 To nComponents - 1
                    Dim comp As McAutoComponent = comps(j)
                    If comp.Configured Then
                        Dim childnode As New Node
                        childnode.Tag = comp
                        childnode.Text = comp.Name
                        nodeC.Nodes.Add(childnode)
                    End If
                Next
            Next
        End If

        atSummary.ExpandAll()
        atSummary.EndUpdate()
        btnFinishCancel.Text = My.Resources.sClose

    End Sub
#End Region

    ''' <summary>
    ''' Fills the tooltip body of each calibration method's picture and radio button with the same
    ''' description text. It then decides whether stage-movement calibration can be offered.
    ''' </summary>
    Private Sub BeforeDisplayCalMethods()

        Dim stt As SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(pbMicrometer)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodMicrometer
        End If

        stt = sTooltipTabs.GetSuperTooltip(rbMicrometer)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodMicrometer
        End If

        stt = sTooltipTabs.GetSuperTooltip(pbPredictive)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodPredictive
        End If

        stt = sTooltipTabs.GetSuperTooltip(rbPredictive)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodPredictive
        End If

        stt = sTooltipTabs.GetSuperTooltip(pbMeasure)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodMeasure
        End If

        stt = sTooltipTabs.GetSuperTooltip(rbMeasure)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodMeasure
        End If

        stt = sTooltipTabs.GetSuperTooltip(pbStageCalibration)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodStageMovement
        End If

        stt = sTooltipTabs.GetSuperTooltip(rbStageCalibration)
        If stt IsNot Nothing Then
            stt.BodyText = My.Resources.sCalMethodStageMovement
        End If

        ' With microscopy and the objective command present, the hardware is reinitialized. Stage
        ' calibration is enabled only if at least one XY stage exists, and the early Exit Sub
        ' skips the disabling below.
        If m_bSupportsMicroscopy = True And McApplication.ThisApplication.Commands.Exists("Hardware.Objectives.SetPosition") Then
            InitializeHardware()
            If m_Automation IsNot Nothing Then
                If m_Automation.XYStages IsNot Nothing Then
                    If m_Automation.XYStages.Count <> 0 Then
                        rbStageCalibration.Enabled = True
                        Exit Sub
                    End If
                End If
            End If

            ' Before the stage option is disabled or hidden, a checked stage choice is moved to
            ' micrometer so that a method that cannot be used never stays selected.
            If rbStageCalibration.Checked Then
                rbMicrometer.Checked = True
            End If
            rbStageCalibration.Enabled = False
        Else
            If rbStageCalibration.Checked Then
                rbMicrometer.Checked = True
            End If
            rbStageCalibration.Visible = False
            pbStageCalibration.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Saves the current hardware configuration and takes the automation object before closing the
    ''' hardware layer and initializing it again. If Initialize fails, the error is shown to the
    ''' user and not passed to the caller.
    ''' </summary>
    Private Sub InitializeHardware()

        SaveHardwareConfiguration()

        m_Automation = Commands.Hardware.Common.GetAutomation()
        Commands.Hardware.Common.Close()

        Try
            Commands.Hardware.Common.Initialize(True)
        Catch ex As Exception
            McApplication.ThisApplication.ShowError(My.Resources.sUnableToInitialize, ex)
        End Try

    End Sub

#Region "Validations"
    ''' <summary>
    ''' Points the auto-configuration at the application data folder, initializes it with m_acType
    ''' and then loads MicroscopyConfiguration.xml. Any failure to open the file is ignored, and the
    ''' hardware tab (3) is enabled only if configured controllers result.
    ''' </summary>
    Private Function ValidatePagesOnInit() As Boolean
        Dim appl As McApplication = McApplication.ThisApplication
        If Not m_AutoConfiguration Is Nothing Then
            m_AutoConfiguration.DataFolder = appl.Path(mcPathType.mcData)
            m_AutoConfiguration.Initialize(m_acType)

            Try
                Dim path As String = appl.Path(mcPathType.mcData)
                Dim filename As String = path & "MicroscopyConfiguration.xml"
                m_AutoConfiguration.Open(filename)
            Catch ex As Exception

            End Try

            'the presence of a valid controllers means that we have hardware configured
            Dim hware As Boolean = m_AutoConfiguration.ConfiguredControllers.Count > 0
            EnableDisableTab(3, hware)
        End If
    End Function

    ''' <summary>
    ''' With a camera and bCheckOnly False, any capture in progress is cancelled. While a movie is
    ''' recording, the user is asked first, and No leaves it running, though the page still
    ''' validates. With bCheckOnly True and a camera, it just enables tab 1 and returns True.
    ''' </summary>
    Private Function ValidateWelcome(Optional ByVal bCheckOnly As Boolean = False) As Boolean
        Dim bFound As Boolean = IsAnyCameraAvailable()
        If bFound And Not bCheckOnly Then
            Dim cmdInq As InquireStatus = CType(McApplication.ThisApplication.Commands("Capture.InquireStatus").Instantiate(), InquireStatus)
            cmdInq.Execute()
            Dim eCaptureStatus As InquireStatus.CaptureStatus = cmdInq.Output.Value
            If eCaptureStatus <> InquireStatus.CaptureStatus.Idle Then
                Dim bOkay As Boolean = True
                If eCaptureStatus = InquireStatus.CaptureStatus.RecordingMovie Then
                    bOkay = (IQL.Application.Globals.MsgBox(My.Resources.sCancelRecording, vbYesNo, My.Resources.sAcquisitionConfiguration) = vbYes)
                End If
                If bOkay Then
                    Dim cmdCancel As CancelAcquire = CType(McApplication.ThisApplication.Commands("Capture.CancelAcquire").Instantiate(), CancelAcquire)
                    cmdCancel.Execute()
                End If
            End If

        Else ' no cameras found
            ' Once the user has declined simulation, later calls pass without asking again.
            If m_bNoCameraCheck Then
                m_bNoCameraCheck = True
                Return True
            End If

            If bCheckOnly Then
                Return False
            End If

            ' Yes turns on capture simulation, refreshes the camera and falls through to enable
            ' tab 1. No records the refusal, disables tab 1 and fails the page.
            If IQL.Application.Globals.MsgBox(My.Resources.sNoCameras, vbYesNo, My.Resources.sAcquisitionConfiguration) = MsgBoxResult.Yes Then
                McApplication.ThisApplication.Settings("QuavoFen.Addins.Capture", "Global").Set("EnableSimulation", True)
                UpdateCamera()
            Else
                m_bNoCameraCheck = True
                EnableDisableTab(1, False)
                Return False
            End If
        End If
        EnableDisableTab(1, True)
        Return True
    End Function

    ''' <summary>
    ''' The next tab (4) follows camera availability. The capture control is told its page is hidden
    ''' only when a camera exists.
    ''' </summary>
    Private Function ValidateCameras() As Boolean
        Dim bFound As Boolean = IsAnyCameraAvailable()

        EnableDisableTab(4, bFound)
        If bFound Then
            _CaptureControl.AfterPageHidden()
        End If
        Return bFound
    End Function

    ''' <summary>
    ''' The lenses page needs at least one lens in the application. On failure, tab 5 is left as it
    ''' was.
    ''' </summary>
    Private Function ValidateLenses() As Boolean
        Dim lensList As McLenses = McApplication.ThisApplication.Lenses
        If lensList.Count = 0 Then
            Return False
        End If
        EnableDisableTab(5, True)
        Return True
    End Function

    Private Function ValidateCalibrationMethods() As Boolean
        EnableDisableTab(6, True)
        Return True
    End Function

    ''' <summary>
    ''' CheckLocalZoomOff runs first. The page passes only with at least one spatial calibration,
    ''' and the calibration sub-tabs reset to the intro so a return visit starts there.
    ''' </summary>
    Private Function ValidateCalibrations() As Boolean
        CheckLocalZoomOff()
        If McApplication.ThisApplication.SpatialCalibs.Count = 0 Then
            Return False
        End If
        tabsCalibrations.SelectedTabIndex = 0
        EnableDisableTab(7, True)
        Return True
    End Function

    ''' <summary>
    ''' Passes only when at least one controller is configured, and tab 3 is enabled or disabled to
    ''' match.
    ''' </summary>
    Private Function ValidateHardware() As Boolean
        If m_AutoConfiguration Is Nothing Then
            Return False
        End If
        Dim bHaveHardware As Boolean = m_AutoConfiguration.ConfiguredControllers.Count > 0
        EnableDisableTab(3, bHaveHardware)
        Return bHaveHardware
    End Function

    ''' <summary>
    ''' The options page saves the hardware configuration before enabling tab 4, so leaving it
    ''' always persists the current choices.
    ''' </summary>
    Private Function ValidateOptions() As Boolean
        SaveHardwareConfiguration()
        EnableDisableTab(4, True)
        Return True
    End Function
#End Region
End Class
