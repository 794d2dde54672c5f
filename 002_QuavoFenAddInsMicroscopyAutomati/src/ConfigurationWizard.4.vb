' Turns the wizard's chosen calibration method into spatial calibrations, collects them in
' m_NewCals and binds single results to a lens. GenerateCalibrations dispatches on
' m_CalibrationMethod: 0 runs an automatic reference calibration, 1 a predictive calibration over
' all lens names, 2 a calibration from the measured reference object, and 3 a stage-based XY
' calibration. The auto, feature and stage branches hand their one result to
' AssignCalibrationToLens, while the predictive branch only stores its list. CalibrateDerived
' takes the highest-magnification calibrated lens as source for the lenses checked in the list
' that FillDerivedLenses builds. UpdateCamera sets m_strCurrentCamera, which GenerateCalibrations
' folds into calibration names, and the unit helpers keep m_Units in step with the unit combos.
Imports System.IO
Imports System.Collections.Generic

Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Addins.Capture

Imports MC_UI = QuavoFen.Commands.Gadgets
Imports MC_SysSet = QuavoFen.Addins.SystemSettings
Imports MC_SysCMD = QuavoFen.Addins.SystemSettings.Commands
Imports MC_SCal = QuavoFen.Addins.SCalibration
Imports MC_SCal_Calib = QuavoFen.Addins.SCalibration.Calibration
Imports MC_SCal_Cmd = QuavoFen.Addins.SCalibration.Commands
Imports MC_HardWare_CMDs = QuavoFen.Commands.Hardware
Imports MC_Meas = QuavoFen.Addins.Measurements
Imports MC_CaptCmd = QuavoFen.Commands.Capture
Partial Public Class ConfigurationWizard
    Inherits System.Windows.Forms.Form


    'Source lens if derived


    'Members used for calibrate by ref object

    'Find the measurement to get
    Private Function GetMeasurementID() As MC_Meas.eMeasures
        'Either set by m_RefObject or default
        If m_RefObject Is Nothing Then
            'Set the default based on type, use length if nothing selected
            Return MC_Meas.eMeasures.mLnLengthUncalib
        End If

        ' Line features always use uncalibrated line length. Regions choose by circularity: 1.05
        ' is not above 1.1, so region length is used; 1.3 is above it, so mean diameter is used.
        If m_RefObject.FeatureType = MC_Meas.McMMSubFeature.mcmmsfTypes.mcmmsfLine Then
            Return MC_Meas.eMeasures.mLnLengthUncalib
        End If
        If m_RefObject.FeatureType = MC_Meas.McMMSubFeature.mcmmsfTypes.mcmmsfRegion Then
            ' The circularity is read from the reference object's own measured values, so it
            ' reflects the feature the user picked.
            Dim dfCircularity As Double = m_RefObject.Value(MC_Meas.eMeasures.mRgnCircularity)
            If dfCircularity > 1.1 Then
                Return MC_Meas.eMeasures.mRgnMeanDiameter
            Else
                Return MC_Meas.eMeasures.mRgnLength
            End If
        End If
        ' Any feature type other than line or region falls back to line length.
        Return MC_Meas.eMeasures.mLnLengthUncalib
    End Function
    'Find the measurement to get
    Private Function GetMeasurementString() As String
        'Either set by m_RefObject or default
        If m_RefObject Is Nothing Then
            'Set the default based on type, use length if nothing selected
            Return "mLnLengthUncalib"
        End If

        ' Mirrors GetMeasurementID case by case but returns the member name as text, which is what
        ' CalibrateByFeature takes; both functions must change together or the chosen measurement
        ' and its name will disagree.
        If m_RefObject.FeatureType = MC_Meas.McMMSubFeature.mcmmsfTypes.mcmmsfLine Then
            Return "mLnLengthUncalib"
        End If
        If m_RefObject.FeatureType = MC_Meas.McMMSubFeature.mcmmsfTypes.mcmmsfRegion Then
            Dim dfCircularity As Double = m_RefObject.Value(MC_Meas.eMeasures.mRgnCircularity)
            If dfCircularity > 1.1 Then
                Return "mRgnMeanDiameter"
            Else
                Return "mRgnLength"
            End If
        End If
        Return "mLnLengthUncalib"
    End Function


    'Make sure local zoom is turned back off if we had it on
    Private Sub CheckLocalZoomOff()
        ' Acts only on the feature-size method and only when local zoom was off before the wizard;
        ' `And` evaluates both sides, which is harmless here.
        If m_CalibrationMethod = 2 And m_bLocalZoomWasOn = False Then
            Dim LocalZoomCmd As New MC_UI.LocalZoom
            ' The command's current Checked state is tested so the uncheck is run only while local
            ' zoom is still on.
            If McApplication.ThisApplication.Commands("Application.Gadgets.LocalZoom").Checked Then
                LocalZoomCmd.CheckState = McCommand.mcCheckState.mcUnchecked
                LocalZoomCmd.Run()
            End If
            LocalZoomCmd = Nothing
        End If
    End Sub
    Private Sub cbMeasUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMeasUnits.SelectedIndexChanged
        ' The measurement-unit combo only drives m_Units on the feature-size page; on other
        ' methods its changes are ignored so they cannot overwrite the units chosen elsewhere.
        If m_CalibrationMethod <> 2 Then Return
        Dim nSel As Integer
        Dim itm As ComboItem
        nSel = cbMeasUnits.SelectedIndex

        ' The item's Tag holds the mcSpatialUnit stored by FillUnits, so the cast recovers the
        ' unit without parsing the display text.
        itm = CType(cbMeasUnits.Items(nSel), ComboItem)
        m_Units = CType(itm.Tag, mcSpatialUnit)
        lblMeasSizeUnits.Text = GetUnitAbbrev(m_Units)


    End Sub

    ''' <summary>
    ''' This combo is ignored only for the predictive method. It writes the same m_Units as
    ''' cbMeasUnits, so whichever handler runs last decides the units.
    ''' </summary>
    Private Sub cbUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnits.SelectedIndexChanged
        If m_CalibrationMethod = 1 Then Return
        Dim nSel As Integer
        Dim itm As ComboItem
        nSel = cbUnits.SelectedIndex

        itm = CType(cbUnits.Items(nSel), ComboItem)
        m_Units = CType(itm.Tag, mcSpatialUnit)
        lblSizeUnits.Text = GetUnitAbbrev(m_Units)
    End Sub

    ''' <summary>
    ''' The loop steps through every integer value from nanometer to mil inclusive and appends one
    ''' item per value without clearing existing items. The item matching m_Units is selected, which
    ''' raises the combo's SelectedIndexChanged handler and so refreshes m_Units and the unit label,
    ''' subject to that handler's method guard.
    ''' </summary>
    Private Sub FillUnits(ByRef cbThis As ComboBoxEx)
        Dim itmThis As ComboItem
        Dim nSelIndex As Integer = 0
        Dim nHitIndex As Integer = -1
        Dim unit As mcSpatialUnit

        For unit = mcSpatialUnit.mcUnitNanometer To mcSpatialUnit.mcUnitMil
            itmThis = New ComboItem
            itmThis.Tag = unit
            itmThis.Text = GetUnitName(unit)
            cbThis.Items.Add(itmThis)
            If unit = m_Units Then
                nHitIndex = nSelIndex
            End If
            nSelIndex = nSelIndex + 1
        Next

        If nHitIndex < 0 Then
            ' When m_Units is outside the listed range, the second item added is selected instead.
            nHitIndex = 1
        End If
        cbThis.SelectedIndex = nHitIndex

    End Sub

    ''' <summary>
    ''' Display names come from localized resources; any value without a case gets the literal
    ''' "Other".
    ''' </summary>
    Private Function GetUnitName(ByVal aUnit As mcSpatialUnit) As String
        Select Case aUnit
            Case mcSpatialUnit.mcUnitNanometer
                Return My.Resources.Resources.sUnitNanometer
            Case mcSpatialUnit.mcUnitMicrometer
                Return My.Resources.Resources.sUnitMicrometer
            Case mcSpatialUnit.mcUnitMillimeter
                Return My.Resources.Resources.sUnitMillimeter
            Case mcSpatialUnit.mcUnitCentimeter
                Return My.Resources.Resources.sUnitCentimeter
            Case mcSpatialUnit.mcUnitMeter
                Return My.Resources.Resources.sUnitMeter
            Case mcSpatialUnit.mcUnitKilometer
                Return My.Resources.Resources.sUnitKilometer
            Case mcSpatialUnit.mcUnitInch
                Return My.Resources.Resources.sUnitInch
            Case mcSpatialUnit.mcUnitFoot
                Return My.Resources.Resources.sUnitFoot
            Case mcSpatialUnit.mcUnitYard
                Return My.Resources.Resources.sUnitYard
            Case mcSpatialUnit.mcUnitMile
                Return My.Resources.Resources.sUnitMile
            Case mcSpatialUnit.mcUnitMil
                Return My.Resources.Resources.sUnitMil
            Case Else
                Return "Other"
        End Select

    End Function

    ''' <summary>
    ''' Abbreviations are fixed strings, not resources, and label the size fields next to the
    ''' numeric entry.
    ''' </summary>
    Private Function GetUnitAbbrev(ByVal aUnit As mcSpatialUnit) As String
        Select Case aUnit
            Case mcSpatialUnit.mcUnitNanometer
                Return "nm"
            Case mcSpatialUnit.mcUnitMicrometer
                Return "um"
            Case mcSpatialUnit.mcUnitMillimeter
                Return "mm"
            Case mcSpatialUnit.mcUnitCentimeter
                Return "cm"
            Case mcSpatialUnit.mcUnitMeter
                Return "m"
            Case mcSpatialUnit.mcUnitKilometer
                Return "km"
            Case mcSpatialUnit.mcUnitInch
                Return "in"
            Case mcSpatialUnit.mcUnitFoot
                Return "ft"
            Case mcSpatialUnit.mcUnitYard
                Return "yd"
            Case mcSpatialUnit.mcUnitMile
                Return "mi"
            Case mcSpatialUnit.mcUnitMil
                Return "mil"
            Case Else
                Return "Other"
        End Select

    End Function

    ''' <summary>
    ''' A null lens makes this a no-op. Otherwise the binding goes through the system-settings
    ''' ModifyLens command rather than setting the lens directly.
    ''' </summary>
    Private Sub AssignCalibrationToLens(ByVal cal As McSpatialCalib, ByVal lens As McLens)
        If lens Is Nothing Then Return
        Dim ModifyLens As New MC_SysCMD.ModifyLens
        ModifyLens.Calibration = cal
        ModifyLens.Input.Value = lens
        ModifyLens.Execute()
        ModifyLens = Nothing
    End Sub

    Private Sub GenerateCalibrations()

        ' Names combine lens and camera: lens "10x" with camera "CamA" gives "10x CamA", a lens
        ' with no camera name gives just "10x", and no active lens gives an empty name.
        Dim strCameraName As String = m_strCurrentCamera
        Dim strCalibName As String
        If m_ActiveLens Is Nothing Then
            strCalibName = ""
        Else
            If String.IsNullOrEmpty(strCameraName) Then
                strCalibName = m_ActiveLens.Name
            Else
                strCalibName = String.Format("{0} {1}", m_ActiveLens.Name, strCameraName)
            End If

        End If

        'Based on current selection of calibration method, call the appropriate thing
        Select Case m_CalibrationMethod
            Case 0 'Auto of some sort
                ' Runs without user interaction and with reference ticks shown, measuring the
                ' known line spacing m_dfLineSpacing in m_Units.
                Dim AutoCal As New MC_SCal_Cmd.AutoCalibration
                AutoCal.ReferenceCalibration = True
                AutoCal.CalibrationName = strCalibName
                AutoCal.Units = m_Units
                AutoCal.Distance = m_dfLineSpacing
                AutoCal.Interactive = False
                AutoCal.ShowReferenceTicks = True
                AutoCal.Execute()
                ' The list is cleared before checking the output, so a cancelled run leaves
                ' m_NewCals empty rather than holding old results.
                m_NewCals.Clear()
                If AutoCal.Output.Value Is Nothing Then
                    'Calibration canceled
                Else
                    AssignCalibrationToLens(AutoCal.Output.Value, m_ActiveLens)
                    m_NewCals.Add(AutoCal.Output.Value)
                End If
                AutoCal = Nothing
            Case 1 'Predictive
                Dim Predictive As New MC_SCal_Calib.Spatial.CreatePredictive
                Dim astrLenses As Array
                Dim ncount As Integer
                Dim newcals As List(Of McSpatialCalib)
                ' m_aLensNames is read from index 1, so slot ncount receives item ncount+1; with
                ' three names, array slots 0 to 2 get items 1 to 3.
                astrLenses = Array.CreateInstance(GetType(String), m_aLensNames.Count)

                For ncount = 0 To m_aLensNames.Count - 1
                    astrLenses(ncount) = m_aLensNames(ncount + 1)
                Next

                Predictive.Lenses = astrLenses
                Predictive.CouplerZoom = m_dfCouplerMagnification
                ' A zero or negative zoom is replaced by a single zoom of 1.0, so the predictive
                ' engine always gets one zoom value.
                If m_dfZoom <= 0.0 Then
                    Predictive.Zooms = New Double() {1.0}
                Else
                    Predictive.Zooms = New Double() {m_dfZoom}
                End If
                ' Each predicted calibration name ends with the camera name followed by the sEst
                ' resource text.
                Predictive.Suffix = strCameraName & My.Resources.sEst
                Predictive.Units = m_Units

                'Assign pixel size to the predictive calibration, we are going to assume that the system is going to be predominantly the
                'microscope and camera in many optical path setups
                'Setting the pixel size will trigger the predictive calibration engine to scale the calibrations accordingly
                Predictive.PixelSize = m_dfPixelSize
                Predictive.Execute()
                ' The output is cast to a list and all its calibrations are kept; none are bound
                ' to a lens in this branch.
                newcals = CType(Predictive.Output.Value, List(Of McSpatialCalib))
                'Add all new cals
                m_NewCals.Clear()
                m_NewCals.AddRange(newcals)
                Dim ncals As Integer = m_NewCals.Count
                Predictive = Nothing
            Case 2 'based on selected object size
                ' Without a reference object the method returns before clearing m_NewCals, so
                ' earlier results stay in place.
                If m_RefObject Is Nothing Then
                    Return
                End If
                Dim CalibrateByFeature As New MC_Meas.CalibrateByFeatureCommand
                CalibrateByFeature.Interactive = False
                ' The measurement is picked from the reference feature's type and circularity, and
                ' m_dfFeatureSize is the known true size in m_Units.
                CalibrateByFeature.Measurement = GetMeasurementString()
                CalibrateByFeature.CalibrationName = strCalibName
                CalibrateByFeature.CalibratedLength = m_dfFeatureSize
                CalibrateByFeature.Units = m_Units
                CalibrateByFeature.Execute()
                m_NewCals.Clear()

                If CalibrateByFeature.Output.Value Is Nothing Then
                    'Fail or cancel, do not associate
                Else
                    ' Only on success is the calibration bound and recorded, and only then is the
                    ' reference object's measurement removed; a failure or cancel keeps the
                    ' reference object.
                    AssignCalibrationToLens(CalibrateByFeature.Output.Value, m_ActiveLens)
                    m_NewCals.Add(CalibrateByFeature.Output.Value)
                    'Delete the ref object
                    DeleteRefObjMeasure()
                End If
                CalibrateByFeature = Nothing

            ' The stage method builds its own name from the camera and the active lens instead of
            ' using strCalibName.
            Case 3
                'Based on finding x and Y from stage
                GenerateStageCalibration(strCameraName)
        End Select


    End Sub

    ''' <summary>
    ''' Looks up the active capture device in the camera table by device name and camera name and
    ''' returns its pixel size. -1 is returned when no entry matches or when any step throws, for
    ''' example with no active device, so callers must treat -1 as unknown.
    ''' </summary>
    Private Function FindCameraPixelSize() As Double


        'Get the pixel sizes
        If m_CameraList Is Nothing Then
            ' The camera table is created and initialised on first use only and then reused from
            ' m_CameraList.
            m_CameraList = New MC_SCal.CameraManufacturers
            m_CameraList.Init(McApplication.ThisApplication)
        End If

        Dim devinfo As McCaptureManagerDeviceInfo = Nothing
        Dim MyCamera As MC_SCal.CameraTypeDescr = Nothing

        Try
            devinfo = m_CaptureManager.CaptureDevices.ActiveDevice.Information
            MyCamera = m_CameraList.FindCamera(devinfo.DeviceName, devinfo.CameraName)
            If MyCamera Is Nothing = False Then
                Return MyCamera.Pixel
            End If
        Catch ex As Exception
            'Ignore the error, shouldn't happen, but just in case
            Return -1
        End Try

        Return -1
    End Function


    Private Sub GenerateStageCalibration(ByVal strCamera As String)
        'Now "Calibrate" by using the optics manager XY capability.  
        Dim XYCmd As New MC_HardWare_CMDs.Calibration.XYFromStage
        ' The objective name is set only when there is an active lens; otherwise the command runs
        ' with just the camera name.
        XYCmd.CameraName = strCamera
        If Not m_ActiveLens Is Nothing Then
            XYCmd.ObjectiveName = m_ActiveLens.Name
        End If

        XYCmd.Execute()
        ' As in the other branches, clearing before the output check means a failed or cancelled
        ' stage run leaves m_NewCals empty.
        m_NewCals.Clear()
        If XYCmd.Output.Value Is Nothing Then
            'Failed or was cancelled

        Else
            AssignCalibrationToLens(XYCmd.Output.Value, m_ActiveLens)
            m_NewCals.Add(XYCmd.Output.Value)
        End If
        XYCmd = Nothing


    End Sub

    Private Sub UpdateCamera()
        'This routine will find the current camera and set
        'm_strCurrentCamera and m_strCurrentManufacturer

        m_CurrentCaptDevice = Nothing
        ' All three fields are reset first so values from a previous device never survive when no
        ' device is active.
        m_strCurrentManufacturer = ""
        m_strCurrentCamera = ""

        If Not m_CaptureManager.CaptureDevices.ActiveDevice Is Nothing Then
            m_CurrentCaptDevice = m_CaptureManager.CaptureDevices.ActiveDevice.CaptureDevice
        End If

        If Not m_CurrentCaptDevice Is Nothing Then
            'Make sure the device is open so that we can query the capture device
            If m_CurrentCaptDevice.IsOpen = False Then
                ' The device is opened through the OpenDevice command because its attributes are
                ' read just below.
                Dim OpenCmd As New MC_CaptCmd.OpenDevice
                OpenCmd.Execute()
                OpenCmd = Nothing
            End If
            ' Each attribute is read only if the device reports it as supported, so missing
            ' attributes leave the empty strings set above.
            Dim Attrs As McCaptDevAttributes = m_CurrentCaptDevice.Attributes
            If Attrs.IsSupported(mcCaptAttrIDs.McCaptDevCameraMfg) Then
                m_strCurrentManufacturer = Attrs(mcCaptAttrIDs.McCaptDevCameraMfg).Value
            End If
            If Attrs.IsSupported(mcCaptAttrIDs.McCaptDevCamera) Then
                m_strCurrentCamera = Attrs(mcCaptAttrIDs.McCaptDevCamera).Value
            End If

        End If

        'Check to see if we should do something about initialization of m_strCurrentCamera
        If String.IsNullOrEmpty(m_strCurrentManufacturer) And String.IsNullOrEmpty(m_strCurrentCamera) Then
            'If we are using a real camera, then we should display the info for this on a read only basis
            'so that they know we found the camera info
            If Not m_CurrentCaptDevice Is Nothing Then
                ' With a device present but neither attribute available, the camera name from the
                ' device information is used, so the user still sees what was found.
                m_strCurrentCamera = m_CaptureManager.CaptureDevices.ActiveDevice.Information.CameraName
                Me.lblCurrentCamera.Text = m_strCurrentCamera
            Else
                ' With no capture device at all, the label shows the sNone resource text and
                ' m_strCurrentCamera stays empty.
                Me.lblCurrentCamera.Text = My.Resources.sNone
            End If
        ElseIf String.IsNullOrEmpty(m_strCurrentManufacturer) Then
            Me.lblCurrentCamera.Text = m_strCurrentCamera
        Else
            ' With a manufacturer known, the label shows manufacturer and camera separated by a
            ' space, e.g. "MakerA CamA".
            Me.lblCurrentCamera.Text = m_strCurrentManufacturer & " " & m_strCurrentCamera
        End If

    End Sub
    ''' <summary>
    ''' The source is the calibrated lens with the highest magnification. The first calibrated lens
    ''' is always taken because spcalComp is still Nothing; later ones replace it only when strictly
    ''' higher, so ties keep the earlier lens. With calibrated mags 10, 40 and 40, the first 40
    ''' wins.
    ''' </summary>
    Private Sub CalibrateDerived()
        'Look for the highest mag lens with a calibration.
        Dim spCal As McSpatialCalib
        Dim lens As McLens = Nothing
        Dim spcalComp As McSpatialCalib
        Dim lensComp As McLens
        Dim dfMag As Double
        Dim Caliblenses As MC_SysSet.LensCalibrations
        Dim cbi As CheckBoxItem
        Dim strCalibName As String

        Caliblenses = MC_SysSet.McSystemSettings.ThisAddin().LensCalibs
        spcalComp = Nothing
        lensComp = Nothing
        dfMag = -1.0
        For Each lens In m_Lenses
            spCal = Caliblenses.GetCal(lens)
            If Not spCal Is Nothing Then
                ' `Or` evaluates both operands, which is harmless since both are plain reads.
                If (spcalComp Is Nothing) Or (lens.Magnification > dfMag) Then
                    lensComp = lens
                    dfMag = lensComp.Magnification
                    spcalComp = spCal
                End If
            End If
        Next
        m_strSourceLens = lensComp.Name
        m_NewCals.Clear()
        ' Every checked item whose Tag holds a lens gets a derived calibration: Input is the
        ' target lens and Input2 is the source lens, and the name is formatted from the target's
        ' magnification and the source lens name.
        For Each cbi In ipDerivedLenses.Items
            If cbi.Checked Then
                lens = CType(cbi.Tag, McLens)
                If Not lens Is Nothing Then
                    'Make a derived calibration
                    Dim DerivedCal As MC_SysCMD.CreateDerivedCalib
                    DerivedCal = New MC_SysCMD.CreateDerivedCalib
                    DerivedCal.Interactive = False
                    strCalibName = String.Format(My.Resources.sDerivedFromNameFmt, lens.Magnification, m_strSourceLens)
                    DerivedCal.Input.Value = lens
                    DerivedCal.Input2.Value = lensComp
                    DerivedCal.CalibrationName = strCalibName
                    DerivedCal.Execute()
                    If Not DerivedCal.Output.Value Is Nothing Then
                        ' A derived calibration is bound to the lens it was derived for, not to
                        ' the active lens.
                        AssignCalibrationToLens(DerivedCal.Output.Value, lens)
                        'add this cal to the new cals
                        m_NewCals.Add(DerivedCal.Output.Value)
                    End If

                    DerivedCal = Nothing

                End If
            End If
        Next

        ' lens still holds the Tag of the last checked item the loop visited.
        If m_NewCals.Count = 1 Then
            'If we only generated a single cal, save the lens for active lens because you typically
            'generate a derived cal from the lens you want as an active cal, assuming of course that the
            'active lens is the highest mag lens
            m_ActiveLens = lens
        End If

        ' The flag records that the calibrations came from the derived path.
        m_bFromDerivedCal = True

    End Sub
    Private Function FillDerivedLenses() As Integer
        Dim lens As McLens
        Dim cbi As CheckBoxItem
        Dim strLensName As String
        Dim numcj As Integer = 0
        Dim spCal As McSpatialCalib
        Dim Caliblenses As MC_SysSet.LensCalibrations
        Dim dMaxMag As Double
        Dim nMax As Integer

        ' The list is rebuilt from scratch on each call, so earlier check states are lost.
        ipDerivedLenses.Items.Clear()
        Caliblenses = MC_SysSet.McSystemSettings.ThisAddin().LensCalibs
        dMaxMag = -1
        nMax = -1
        Dim nCals As Integer = 0
        For Each lens In m_Lenses
            cbi = New CheckBoxItem
            cbi.Tag = lens
            strLensName = lens.Name

            ' Lenses without a calibration are pre-checked as derivation targets; calibrated
            ' lenses show their calibration name in brackets and stay unchecked.
            spCal = Caliblenses.GetCal(lens)
            If spCal Is Nothing Then
                'Do we check the first thing
                cbi.Checked = True
                numcj = numcj + 1
            Else
                strLensName = strLensName & " (" & spCal.Name & ")"
                nCals += 1
                'Make tihs the default, then select any next one
                If lens.Magnification > dMaxMag Then
                    dMaxMag = lens.Magnification
                    ' The count is read before the Add below, so it equals the index the new item
                    ' will get.
                    nMax = ipDerivedLenses.Items.Count
                End If
            End If

            cbi.Text = strLensName
            ipDerivedLenses.Items.Add(cbi)

        Next lens

        ' The highest-magnification calibrated lens is found with the same strictly-greater test
        ' as CalibrateDerived, so the disabled reference item is the lens that method will use as
        ' source. Being unchecked, it is never derived from itself.
        If nMax <> -1 Then
            cbi = CType(ipDerivedLenses.Items(nMax), CheckBoxItem)
            cbi.Enabled = False
            cbi.Text = cbi.Text & My.Resources.sReference
        End If

        ipDerivedLenses.Invalidate()
        ipDerivedLenses.Update()
        ' The progress bar shows how many lenses already have a calibration.
        pbCalibrations.Value = nCals
        pbCalibrations.Invalidate()
        pbCalibrations.Update()
        ' For five lenses with two calibrated, three items are pre-checked, the bar shows 2, and 3
        ' is returned.
        Return numcj
    End Function




    Private Sub BeforeDisplayCameras()
        ' Page preparation for the camera page is delegated entirely to the capture control.
        _CaptureControl.BeforePageDisplayed()
    End Sub

    ''' <summary>
    ''' The lens page needs no preparation before display.
    ''' </summary>
    Private Sub BeforeDisplayLenses()
    End Sub

End Class
