' Drives the calibration pages of the configuration wizard. A calibration method is chosen with
' radio buttons or their pictures, and the lens list is filled for that method. As the user leaves
' each tab, the tab-changing handler checks and saves that step's input, and it can cancel the
' move. Reference objects are made on the active document by hiding the form and running
' measurement commands, and each object's pixel value ends in m_ROPixelSize. Wizard fields such as
' m_CalibrationMethod, m_ActiveLens, m_RefObject and m_CurCalibCamera are shared by all these
' handlers.
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoAnalogControllerType
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoAttributeType
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoBacklashDirection
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoBacklashMode
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoBAudRates
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoBBitsPerByte
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoBParity
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoBStopBits
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoCoordinateAxis
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoCoordinateSystem
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoDeviceType
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoDirectionType
Imports QuavoFen.IQL.Microscopy.Automation.enumAutomationErrors
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoMoveMode
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoSpeedType
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoStagePositionType
Imports QuavoFen.IQL.Microscopy.Automation.enumAutoStageVelocityType
Imports QuavoFen.IQL.Microscopy.Automation.mcAutoDevAttributeFlags
Imports QuavoFen.IQL.Microscopy.Automation.mcAutoMoveFlags
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Microscopy.Automation.Helpers
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Application
Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree

Imports QuavoFen.Addins.Capture
Imports QuavoFen.Addins.SystemSettings
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Commands

Imports mx = QuavoFen.Addins.Measurements.McMeasurements

Partial Public Class ConfigurationWizard
    Inherits System.Windows.Forms.Form


#Region "Calibration Methods"


    Private Sub cbShowOptional_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowOptional.CheckedChanged

        ' The flag is stored before the refill so that FillHardwareOptions sees the new choice.
        m_bShowOptional = cbShowOptional.Checked
        FillHardwareOptions()

    End Sub

    ''' <summary>
    ''' Boolean attributes become "False" only when the value is 0 and "True" for any other value.
    ''' Combo and all other attributes are both formatted with CStr, and a missing value shows as
    ''' "&lt;nothing&gt;".
    ''' </summary>
    Private Function FormatValue(ByRef vValue As Object, ByVal lType As mcAutoDevAttributeFlags) As String
        If vValue Is Nothing Then
            Return "<nothing>"
        End If

        If (lType And mcAutoDevAttributeFlags.mcAutoDevAttributeFlagBool) = mcAutoDevAttributeFlags.mcAutoDevAttributeFlagBool Then
            If vValue = 0 Then
                Return "False"
            Else
                Return "True"
            End If
        ElseIf (lType And mcAutoDevAttributeFlags.mcAutoDevAttributeFlagDisplayAsCombo) = mcAutoDevAttributeFlags.mcAutoDevAttributeFlagDisplayAsCombo Then
            Return CStr(vValue)
        Else
            Return CStr(vValue)
        End If
    End Function

    Private Sub ClearTree(ByVal atTree As AdvTree)
        ' Nodes are removed from the last index down to 0, so the indexes still to be visited stay
        ' valid after each removal.
        Dim i As Integer = atTree.Nodes.Count
        For i = i - 1 To 0 Step -1
            atTree.Nodes.RemoveAt(i)
        Next i
    End Sub

    ''' <summary>
    ''' Works like ClearTree, but first detaches each cell's hosted control and tag, so the removed
    ''' nodes no longer hold them.
    ''' </summary>
    Private Sub ClearTreeEx(ByVal atTree As AdvTree)
        Dim i As Integer = atTree.Nodes.Count
        For i = i - 1 To 0 Step -1
            Dim nN As Node = atTree.Nodes(i)
            Dim c As Integer = nN.Cells.Count
            For j As Integer = 0 To c - 1
                Dim cL As Cell = nN.Cells(j)
                cL.HostedControl = Nothing
                cL.Tag = Nothing
                cL = Nothing
            Next j
            nN = Nothing
            atTree.Nodes.RemoveAt(i)
        Next i
    End Sub

    ''' <summary>
    ''' Matches three fixed attribute IDs, and a fourth ID only when bIncludePort is True.
    ''' </summary>
    Private Function IsCOMPortAttribute(ByVal lAttrID As Integer, ByVal bIncludePort As Boolean) As Boolean
        If bIncludePort And lAttrID = 10000000 Then
            Return True
        End If
        Return ((lAttrID = 10000001) _
                    Or (lAttrID = 10000003) _
                    Or (lAttrID = 10000002))
    End Function


    Private Sub pbMicrometer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbMicrometer.Click
        ' Clicking the picture checks its radio button, which raises CheckedChanged and sets the
        ' calibration method there.
        rbMicrometer.Checked = True
    End Sub

    Private Sub pbPredictive_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbPredictive.Click
        rbPredictive.Checked = True
    End Sub

    Private Sub pbMeasure_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbMeasure.Click
        rbMeasure.Checked = True
    End Sub

    Private Sub pbStageCalibration_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbStageCalibration.Click
        rbStageCalibration.Checked = True
    End Sub

    Private Sub rbMicrometer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMicrometer.CheckedChanged
        ' CheckedChanged fires for both the button losing its check and the one gaining it. Only
        ' the newly checked button writes m_CalibrationMethod.
        If rbMicrometer.Checked Then
            m_CalibrationMethod = CalibrationMethods.cCalMicrometer
        End If

        ' Tab 6 is enabled on every change, whether the button became checked or unchecked.
        EnableDisableTab(6, True)
    End Sub

    Private Sub rbPredictive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPredictive.CheckedChanged
        If rbPredictive.Checked Then
            m_CalibrationMethod = CalibrationMethods.cCalPredictive
        End If

        EnableDisableTab(6, True)
    End Sub

    Private Sub rbMeasure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMeasure.CheckedChanged
        If rbMeasure.Checked Then
            m_CalibrationMethod = CalibrationMethods.cCalMeasure
        End If

        EnableDisableTab(6, True)
    End Sub

    Private Sub rbStageCalibration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStageCalibration.CheckedChanged
        If rbStageCalibration.Checked Then
            m_CalibrationMethod = CalibrationMethods.cCalStageMovement
        End If

        EnableDisableTab(6, True)
    End Sub

    ''' <summary>
    ''' Fills either the predictive checkbox list or the lens combo box, depending on
    ''' m_CalibrationMethod. The progress bar shows how many lenses already have a calibration out
    ''' of the total needed.
    ''' </summary>
    Private Sub FillLenses()
        Dim lensCalibs As LensCalibrations = McSystemSettings.ThisAddin.LensCalibs()

        ' The camera count is taken from the capture device list only once, and it is forced to at
        ' least 1 so the total cannot be zero just because no devices exist.
        If m_NumCameras = 0 Then
            m_NumCameras = m_CaptDevList.GetCount()
        End If

        If m_NumCameras = 0 Then
            m_NumCameras = 1
        End If
        ' The total is one calibration per camera per lens. For example, 2 cameras and 3 lenses
        ' give a maximum of 6.
        m_TotalCalibrations = m_NumCameras * m_Lenses.Count
        pbCalibrations.Minimum = 0
        pbCalibrations.Maximum = m_TotalCalibrations

        'First count the number of Lens-Calibrations available.
        Dim numAvailCal As Integer = 0
        If m_CalibrationMethod = CalibrationMethods.cCalPredictive Then

            Me.ipLensesList.Items.Clear()
            Dim l As McLens

            For Each l In m_Lenses
                Dim chkItem As New DevComponents.DotNetBar.CheckBoxItem()
                Dim dispName As String = l.Name
                Dim cal As McSpatialCalib = lensCalibs.GetCal(l)

                If cal Is Nothing Then
                    ' Lenses without an existing calibration are pre-checked, so by default only
                    ' the uncalibrated ones are selected.
                    chkItem.Checked = True
                Else
                    ' A calibrated lens shows its calibration name in parentheses, e.g. "10x
                    ' (Cal10x)", and adds to the count on the progress bar.
                    dispName += " (" & cal.Name & ")"
                    numAvailCal += 1
                End If

                chkItem.Text = dispName
                chkItem.Tag = l
                Me.ipLensesList.Items.Add(chkItem)

            Next

            Me.ipLensesList.Invalidate()
            Me.ipLensesList.Update()

            pbCalibrations.Value = numAvailCal
            pbCalibrations.Invalidate()
            pbCalibrations.Update()

            ' In predictive mode the combo box is not used, so no single lens index is active.
            m_lActiveLensIndex = -1
        Else

            While Me.cbLenses.Items.Count > 0
                Me.cbLenses.Items.RemoveAt(0)
            End While

            Dim l As McLens
            Dim itemIndexWithoutCal As Integer = -1

            For Each l In m_Lenses
                Dim item As New DevComponents.Editors.ComboItem()
                Dim dispName As String = l.Name
                Dim cal As McSpatialCalib = lensCalibs.GetCal(l)
                If Not cal Is Nothing Then
                    dispName += " (" & cal.Name & ")"
                    numAvailCal += 1
                ElseIf itemIndexWithoutCal = -1 Then
                    itemIndexWithoutCal = Me.cbLenses.Items.Count
                End If

                item.Text = dispName
                item.Tag = l

                Me.cbLenses.Items.Add(item)
            Next

            If itemIndexWithoutCal >= 0 Then
                Me.cbLenses.SelectedIndex = itemIndexWithoutCal
            Else
                ' If every lens is already calibrated, the first lens is selected.
                Me.cbLenses.SelectedIndex = 0
            End If

            pbCalibrations.Value = numAvailCal
            pbCalibrations.Invalidate()
            pbCalibrations.Update()
        End If

    End Sub

    ''' <summary>
    ''' The selected lens is read back from the combo item's Tag, which FillLenses set to the
    ''' McLens.
    ''' </summary>
    Private Sub cbLenses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLenses.SelectedIndexChanged
        m_lActiveLensIndex = cbLenses.SelectedIndex
        Dim item As DevComponents.Editors.ComboItem = DirectCast(cbLenses.Items(m_lActiveLensIndex), DevComponents.Editors.ComboItem)
        m_ActiveLens = DirectCast(item.Tag, McLens)
    End Sub

    Private Sub SetCurCalibCamera()
        ' A negative index starts at camera 0, and any other index moves on to the next camera.
        ' The result is clamped to the last device index, which becomes -1 when the list is empty.
        m_CurCalibCamera = If(m_CurCalibCamera < 0, 0, m_CurCalibCamera + 1)

        If m_CurCalibCamera >= m_CaptDevList.GetCount Then
            m_CurCalibCamera = m_CaptDevList.GetCount - 1
        End If

        '' Find the next enabled and available device
        If m_CurCalibCamera >= 0 AndAlso Not (m_CaptDevList.GetDeviceInfo(m_CurCalibCamera).Enabled AndAlso m_CaptDevList.GetDeviceInfo(m_CurCalibCamera).Available) Then
            While m_CurCalibCamera < m_CaptDevList.GetCount _
                AndAlso (Not m_CaptDevList.GetDeviceInfo(m_CurCalibCamera).Enabled _
                OrElse Not m_CaptDevList.GetDeviceInfo(m_CurCalibCamera).Available)
                m_CurCalibCamera = m_CurCalibCamera + 1
            End While
        End If

        ' Only a valid index switches the capture manager's active device and refreshes the camera
        ' view.
        If m_CurCalibCamera >= 0 AndAlso m_CurCalibCamera < m_CaptDevList.GetCount Then
            Dim f As IMcCaptureManagerDevices = m_CaptureManager.CaptureDevices
            f.ActiveDevice = f.Item(m_CurCalibCamera)
            UpdateCamera()
        End If

    End Sub


    ''' <summary>
    ''' Runs when the user leaves a calibration tab. It validates and stores that tab's input, and
    ''' setting e.Cancel keeps the user on the current tab.
    ''' </summary>
    Private Sub tabsCalibrations_SelectedTabChanging(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangingEventArgs) Handles tabsCalibrations.SelectedTabChanging
        System.Diagnostics.Debug.Print("tabsCalibrations.SelectedTabChanging: New:" & e.NewValue.Tag.ToString & " Old: " & e.OldValue.Tag.ToString())
        ' Every tab change is refused until the wizard is initialized, or while programmatic
        ' changes are being ignored.
        If Not m_bInitialized Or m_bIgnoreChange Then
            e.Cancel = True
            Exit Sub
        End If
        Dim backwards As Boolean = False
        If Not e.NewValue Is Nothing And Not e.OldValue Is Nothing Then
            ' Tags are step numbers. A move of exactly one step up is forward and one step down is
            ' backward. A jump over several steps leaves backwards False, so it is checked like a
            ' forward move.
            If e.NewValue.Tag = (e.OldValue.Tag + 1) Then
                backwards = False
            ElseIf e.NewValue.Tag = (e.OldValue.Tag - 1) Then
                backwards = True
            End If
        End If

        '' Let's check where we are coming from (since we allow to directly jump on a step from anywhere).

        If m_bIgnoreCalChange And (e.NewValue.Tag = e.OldValue.Tag - 1 Or e.NewValue.Tag = e.OldValue.Tag + 1) Then
            Exit Sub
        End If

        If m_bIgnoreCalChange Then
            e.Cancel = True
            Exit Sub
        End If

        If Not e.OldValue Is Nothing Then

            Dim l As McLens

            Dim nStep = e.OldValue.Tag

            Select Case (nStep)
                Case CalTabIndices.cCalTabIntro

                    If m_CalibrationMethod = CalibrationMethods.cCalPredictive Then


                        Dim items As DotNetBar.SubItemsCollection = Me.ipLensesList.Items

                        ' In predictive mode, the names of all checked lenses are gathered. If
                        ' exactly one is checked, it becomes the active lens, since l then holds
                        ' that lens.
                        m_aLensNames.Clear()

                        l = Nothing

                        For Each chkItem As DevComponents.DotNetBar.CheckBoxItem In items
                            If chkItem.Checked Then
                                l = DirectCast(chkItem.Tag, McLens)
                                m_aLensNames.Add(l.Name)
                            End If
                        Next

                        If m_aLensNames.Count = 1 Then
                            m_ActiveLens = l
                        End If
                    End If


                    m_dfPixelSize = FindCameraPixelSize()

                    ' A pixel size near zero, below 0.00001, is replaced by a default of 10.0 so
                    ' later calculations do not use a zero size.
                    If m_dfPixelSize < 0.00001 Then
                        m_dfPixelSize = 10.0
                    End If

                Case CalTabIndices.cCalTabCapture

                    '' We are going to escape capture (coming forward) but allow the backwards capture
                    If Not backwards Then
                        '' If capturing is in progress then kill the capture.
                        If CaptureStop() Then
                        Else
                            e.Cancel = True
                            Exit Sub
                        End If

                        Dim doc = IQL.Application.McApplication.ThisApplication.ActiveDocument
                        Dim img As IMcImage = McApplication.ThisApplication.ActiveImage


                        ' Later steps measure on the active document, so without one the user
                        ' cannot go past the capture step.
                        If doc Is Nothing Then
                            e.Cancel = True
                            Exit Sub
                        End If

                        Dim cmd As New QuavoFen.Commands.Capture.Preview
                        cmd.PreviewOn = False
                        cmd.Execute()
                        cmd = Nothing


                        ' The captured image's spatial calibration is removed, so measurements on
                        ' it are in pixels for the new calibration.
                        img.SpatialCalibration = Nothing


                    End If
                Case CalTabIndices.cCalTabData
                    ' For predictive calibration, the camera pixel size, coupler magnification,
                    ' zoom and units entered in the predictive control are copied into the wizard
                    ' fields.
                    If m_CalibrationMethod = CalibrationMethods.cCalPredictive Then
                        '' Save selected data from the Predictive control
                        m_dfPixelSize = ctlPredictive.CameraPixelSize
                        m_dfCouplerMagnification = ctlPredictive.CouplerMagnification
                        m_dfZoom = ctlPredictive.Zoom
                        m_Units = ctlPredictive.Units

                    Else
                        ' Other methods need a positive known size before going forward. Going
                        ' back is allowed with any value.
                        If backwards = False And mcnSize.Value <= 0 Then
                            e.Cancel = True
                            Exit Sub
                        End If


                        Select Case m_CalibrationMethod
                            Case CalibrationMethods.cCalMicrometer
                                ' Only the micrometer method stores the entered size, as the line
                                ' spacing. The other methods keep nothing from this field.
                                m_dfLineSpacing = mcnSize.Value
                            Case CalibrationMethods.cCalPredictive
                            Case CalibrationMethods.cCalMeasure
                            Case CalibrationMethods.cCalStageMovement


                        End Select
                    End If
                Case CalTabIndices.cCalTabMeasure

                    ' Going forward needs a reference object and a positive real size for it.
                    If Not backwards And (m_RefObject Is Nothing OrElse mcnMeasSize.Value <= 0) Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Local zoom is turned off when leaving the measure step, after the Create*
                    ' methods turned it on during measuring.
                    Me.CheckLocalZoomOff()

                    m_dfFeatureSize = mcnMeasSize.Value

                Case CalTabIndices.cCalTabReview
                    ' Nothing to do (for now)
            End Select
        End If
    End Sub

    Private Sub tabsCalibrations_SelectedTabChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangedEventArgs) Handles tabsCalibrations.SelectedTabChanged
        System.Diagnostics.Debug.Print("tabsCalibrations.SelectedTabChanged: New:" & e.NewTab.Tag.ToString & " Old: " & e.OldTab.Tag.ToString())
        ' After a change is accepted, the newly shown tab is prepared.
        BeforeDisplayCalibrations()
    End Sub

    Private Sub btnStopPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopPreview.Click

        Dim cmd As New QuavoFen.Commands.Capture.Preview

        Dim bStart As Boolean = False
        ' Flips the preview state. The command's Checked value after Execute shows whether preview
        ' is now running, and the button label is set from that.
        cmd.PreviewOn = Not cmd.PreviewOn
        cmd.Execute()
        bStart = cmd.Checked

        cmd = Nothing

        If bStart Then
            btnStopPreview.Text = My.Resources.sStopPreview
        Else
            btnStopPreview.Text = My.Resources.sStartPreview
        End If
    End Sub

    ''' <summary>
    ''' Removes the current reference measurement from the document by selecting it and deleting the
    ''' selection, then clears m_RefObject. Nothing happens without a document or a reference
    ''' object.
    ''' </summary>
    Private Sub DeleteRefObjMeasure()
        Dim objDoc As IMcDocument = IQL.Application.McApplication.ThisApplication.ActiveDocument

        If objDoc Is Nothing _
            Or m_RefObject Is Nothing Then
            Exit Sub
        End If

        Dim objSelCmd As New QuavoFen.Addins.Measurements.SelectionCommand

        objSelCmd.SelectionFlag = 0 'mcmmSelectByMouse
        objSelCmd.Run(objDoc, m_RefObject)

        objSelCmd = Nothing

        Dim objDelCmd As New QuavoFen.Addins.Measurements.DeleteSelectedCommand
        objDelCmd.Run(objDoc)
        objDelCmd = Nothing

        m_RefObject = Nothing
    End Sub

    ''' <summary>
    ''' Hides the wizard while the user draws a line that snaps to edges on the image. It returns
    ''' True only when a reference object was made, and leaves its pixel value in m_ROPixelSize and
    ''' the text box.
    ''' </summary>
    Private Function CreateSnapMeasure() As Boolean
        Dim doc As IMcDocument = IQL.Application.McApplication.ThisApplication.ActiveDocument
        If doc Is Nothing Then
            Return False
        End If

        Try
            Me.Hide()

            ' Any earlier reference measurement is deleted first, so only one reference object
            ' exists in the document.
            DeleteRefObjMeasure()

            Dim optCmd As New QuavoFen.Addins.Measurements.OptionsCommand()
            ' Snapping to any edge is switched on for the measurement tools during the drawing,
            ' and it is set back to none after the line is added.
            optCmd.SnapToImage = QuavoFen.Addins.Measurements.McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge
            optCmd.Run(doc)
            optCmd = Nothing

            Dim cmd As New QuavoFen.Commands.Gadgets.LocalZoom()

            ' The previous local zoom state is saved before zoom is forced on for precise placing.
            m_bLocalZoomWasOn = cmd.Checked
            cmd.CheckState = IQL.Application.McCommand.mcCheckState.cChecked  ' mcChecked
            cmd.Run()
            cmd = Nothing

            '' Here we must add a MM
            Dim addCmd As New QuavoFen.Addins.Measurements.AddCommand
            addCmd.Prompt = My.Resources.sCalMeasCaliper
            addCmd.MeasurementType = QuavoFen.Addins.Measurements.McMeasurements.enumMMSTypes.mmtsLine
            ' The two points are a starting line only. With Interactive set, the user places the
            ' real line.
            addCmd.Points = New List(Of PointF)
            addCmd.Points.Add(New PointF(0, 0))
            addCmd.Points.Add(New PointF(10, 10))

            addCmd.FeatureName = My.Resources.sCalRef
            addCmd.SnapFeature = True
            addCmd.SnapOptions.SnapToImage = QuavoFen.Addins.Measurements.McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge
            ' Snap settings for this line: a 16-pixel snap radius, caliper match length 7 and
            ' caliper width 3.
            addCmd.SnapOptions.SnapRadius = 16
            addCmd.SnapOptions.CaliperMatchLength = 7
            addCmd.SnapOptions.CaliperWidth = 3
            addCmd.Interactive = True

            addCmd.Run(doc, m_RefObject)
            addCmd = Nothing

            Dim optDefCmd As New QuavoFen.Addins.Measurements.OptionsCommand
            optDefCmd.SnapToImage = QuavoFen.Addins.Measurements.McMMOptions.mcmmSnapMethods.mcmmSnapNone
            optDefCmd.Run(doc)
            optDefCmd = Nothing

            Dim selCmd As New QuavoFen.Addins.Measurements.SelectionCommand
            ' Add-with-reset makes the new reference the only selected measurement.
            selCmd.SelectionFlag = QuavoFen.Addins.Measurements.McMeasurements.enumMMSelTypes.mcmmsfAddWithReset
            selCmd.Run(doc, m_RefObject)
            selCmd = Nothing

            If Not m_RefObject Is Nothing Then
                ' The measured value is read with GetMeasurementID, which chooses the measurement,
                ' and is shown as the reference object size in pixels.
                m_ROPixelSize = m_RefObject.Value(GetMeasurementID())

                Me.tbReferenceObjectSize.Text = String.Format("{0}", m_ROPixelSize)
            Else
                Me.Show()
                Return False
            End If
        Catch ex As System.Exception
            ' On any exception the wizard beeps, is shown again and returns False, so the form
            ' never stays hidden.
            Beep()
            Me.Show()
            Return False
        End Try

        Me.Show()
        Return True

    End Function

    ''' <summary>
    ''' Same flow as CreateSnapMeasure, but the line is drawn freehand with no snapping, and a
    ''' failure returns False without a beep.
    ''' </summary>
    Public Function CreateManualMeasure() As Boolean
        Dim doc As IMcDocument = IQL.Application.McApplication.ThisApplication.ActiveDocument
        If doc Is Nothing Then
            Return False
        End If

        Try
            Me.Hide()

            DeleteRefObjMeasure()

            Dim cmd As New QuavoFen.Commands.Gadgets.LocalZoom()

            m_bLocalZoomWasOn = cmd.Checked
            cmd.CheckState = IQL.Application.McCommand.mcCheckState.cChecked    'mcChecked
            cmd.Run()
            cmd = Nothing

            Dim addCmd As New QuavoFen.Addins.Measurements.AddCommand
            addCmd.Prompt = My.Resources.sCalMeasManual
            addCmd.MeasurementType = QuavoFen.Addins.Measurements.McMeasurements.enumMMSTypes.mmtsLine
            addCmd.Points = New List(Of PointF)
            addCmd.Points.Add(New PointF(0, 0))
            addCmd.Points.Add(New PointF(10, 10))


            addCmd.FeatureName = My.Resources.sCalRef
            ' Snapping is off for this feature, so the line ends exactly where the user clicks.
            addCmd.SnapFeature = False
            addCmd.Interactive = True

            addCmd.Run(doc, m_RefObject)
            addCmd = Nothing

            Dim selCmd As New QuavoFen.Addins.Measurements.SelectionCommand
            selCmd.SelectionFlag = QuavoFen.Addins.Measurements.McMeasurements.enumMMSelTypes.mcmmsfAddWithReset
            selCmd.Run(doc, m_RefObject)
            selCmd = Nothing

            If Not m_RefObject Is Nothing Then
                m_ROPixelSize = m_RefObject.Value(GetMeasurementID())
                Me.tbReferenceObjectSize.Text = String.Format("{0}", m_ROPixelSize)
            Else
                Me.Show()
                Return False
            End If
        Catch ex As System.Exception
            Me.Show()
            Return False

        End Try

        Me.Show()
        Return True
    End Function

    ''' <summary>
    ''' Makes the reference from a counted object. It runs a count, lets the user select one object,
    ''' and uses the first selected sub-feature as m_RefObject.
    ''' </summary>
    Public Function CreateCount() As Boolean
        Dim doc As IMcDocument = IQL.Application.McApplication.ThisApplication.ActiveDocument
        If doc Is Nothing Then
            Return False
        End If

        Dim data As QuavoFen.Addins.Measurements.McMMData

        Try
            Me.Hide()

            DeleteRefObjMeasure()

            ' Switches the ribbon to the count and size tab while the count runs.
            QuavoFen.Commands.Common.SelectRibbonTab("CountSize")

            Dim optCmd As New QuavoFen.Addins.Measurements.OptionsCommand
            ' The count measures only equivalent diameter (area), convex area and convex
            ' perimeter, with no statistics field.
            optCmd.SelMeasurements = New QuavoFen.Addins.Measurements.MeasCollection
            optCmd.SelMeasurements.Add(New QuavoFen.Addins.Measurements.MeasEntry(QuavoFen.Addins.Measurements.eMeasures.EquivalentDiameterArea, QuavoFen.Addins.Measurements.mcmmStatField.mcmmSFNone, -1))
            optCmd.SelMeasurements.Add(New QuavoFen.Addins.Measurements.MeasEntry(QuavoFen.Addins.Measurements.eMeasures.ConvexArea, QuavoFen.Addins.Measurements.mcmmStatField.mcmmSFNone, -1))
            optCmd.SelMeasurements.Add(New QuavoFen.Addins.Measurements.MeasEntry(QuavoFen.Addins.Measurements.eMeasures.ConvexPerimeter, QuavoFen.Addins.Measurements.mcmmStatField.mcmmSFNone, -1))

            optCmd.Run(doc)
            optCmd = Nothing

            Dim cntCmd As New QuavoFen.Addins.Measurements.CountCommand
            cntCmd.Prompt = My.Resources.sCalMeasCount
            ' The count itself needs no user input. The interactive step that follows is selecting
            ' the reference object.
            cntCmd.InteractionType = IQL.Application.InteractionFlags.mcInteractionNo    'InteractionFlags
            cntCmd.Interactive = True
            cntCmd.Run(doc)
            cntCmd = Nothing

            Dim selCmd As New QuavoFen.Addins.Measurements.SelectionCommand

            selCmd.Prompt = My.Resources.sCalMeasCountSelect
            selCmd.SelectionFlag = QuavoFen.Addins.Measurements.McMeasurements.enumMMSelTypes.mcmmsfAddWithReset
            selCmd.Interactive = True

            selCmd.Run(doc, Nothing)

            selCmd = Nothing

            ' data is cleared and then filled by GetMeasurementsDataCommand with the current
            ' measurement data, including the selected sub-features.
            data = Nothing

            Dim getData As New QuavoFen.Addins.Measurements.GetMeasurementsDataCommand
            getData.Run(doc, data)
            ' Only the first selected object is used. With no selection, m_RefObject stays
            ' Nothing, because DeleteRefObjMeasure cleared it, and the method returns False.
            If data.SelectedSubFeatures.Count > 0 Then
                m_RefObject = data.SelectedSubFeatures.Item(0)
            End If

            getData = Nothing

            If Not m_RefObject Is Nothing Then
                m_ROPixelSize = m_RefObject.Value(GetMeasurementID())
                Me.tbReferenceObjectSize.Text = String.Format("{0}", m_ROPixelSize)
            Else
                Me.Show()
                Return False
            End If
        Catch ex As System.Exception
            Beep()
            Me.Show()
            Return False
        End Try

        Me.Show()
        Return True

    End Function

    ''' <summary>
    ''' The work is queued on the application message loop instead of running inside the click
    ''' handler. The snap and manual buttons below do the same.
    ''' </summary>
    Private Sub btnMeasObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IQL.Application.Globals.InvokeInMessageLoop(New VoidCallback(AddressOf UpdateCountDisplay), New Object() {})
    End Sub

    Private Sub btnMeasSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMeasSnap.Click
        IQL.Application.Globals.InvokeInMessageLoop(New VoidCallback(AddressOf UpdateSnapMeasureDisplay), New Object() {})
    End Sub

    Private Sub btnMeasManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMeasManual.Click
        IQL.Application.Globals.InvokeInMessageLoop(New VoidCallback(AddressOf UpdateManualMeasureDisplay), New Object() {})
    End Sub

#End Region

End Class
