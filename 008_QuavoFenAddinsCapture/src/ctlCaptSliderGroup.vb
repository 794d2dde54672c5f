' Binds one capture-device attribute to a slider and a numeric up-down, keeps both showing the
' same value, and writes that value to either the attribute's preview value or its capture value.
' A user edit in either control goes through UpdateControl, which converts between slider integers
' and real values with the slider factor, and restarts WaitTimer. TimeDelayedSet then writes
' m_dCurValue to the attribute, either as a scalar or as one element of an array. Device
' notifications come back through CaptDevice_AttributeChanged into RefreshControl or
' SetControlRange. Two flags, m_bIgnoreControls and m_bIgnoreCaptAttrEvents, stop each direction
' from reacting to the events the other direction raises, and Slider2 adds custom stepping to the
' slider.
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Capture

''' <summary>
''' The fixed Guid gives the class a stable COM identity. The panel holds application and device
''' objects that Terminate and the Disposed handler release.
''' </summary>
<System.CLSCompliant(False), Guid("544A741C-83DE-4918-8FBE-0B2716C39957")> _
Public Class ctlCaptSliderGroup

    Inherits CaptureSubPanel

    Public Sub New()

        ' Keeps the ValueChanged handlers inert while the designer code sets initial control
        ' values. The flag stays True until SetControlRange finishes for the first time.
        Me.m_bIgnoreControls = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Drops the application, capture, device and attribute references. Unlike the Disposed
    ''' handler, it leaves m_CaptControls and the timer untouched.
    ''' </summary>
    Public Sub Terminate()
        Me.m_App = Nothing
        Me.m_Capture = Nothing
        Me.m_CaptDevice = Nothing
        Me.m_CaptAttrs = Nothing
    End Sub
    Private m_App As QuavoFen.IQL.Application.McApplication
    Private m_CaptControls As McAddInCaptureControls
    Private m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Used both for IsSupported checks and as the key into m_CaptAttrs, so every read and write
    ''' goes through this one attribute.
    ''' </summary>
    Private m_AttrID As mcCaptAttrIDs
    Private m_bPreview As Boolean
    Private m_bSupportPvw As Boolean
    ''' <summary>
    ''' While this is True, the slider, up-down and lock handlers return immediately. Setting it
    ''' around programmatic value changes is what keeps those changes from feeding back into
    ''' UpdateControl.
    ''' </summary>
    Private m_bIgnoreControls As Boolean = True
    ''' <summary>
    ''' Set while this panel writes to or syncs from the attribute, so that
    ''' CaptDevice_AttributeChanged ignores the notifications those writes cause.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean
    Private m_ControlRange As CaptAttrRange
    Private m_dCurValue As Double
    ''' <summary>
    ''' Multiplier from a real value to a slider integer, equal to 1/inc and set in SetControlRange.
    ''' </summary>
    Private m_dSliderFactor As Double
    Private m_bPreviewSupported As Boolean
    Private m_ValueType As String
    Private m_bValueTypeInt As Boolean
    ''' <summary>
    ''' The element of an array-valued attribute that this panel edits. It is used only when
    ''' m_bAttrArraySupport is set.
    ''' </summary>
    Private m_AttrArrayIndex As Integer
    Private m_bAttrArraySupport As Boolean = False
    ''' <summary>
    ''' When set, TimeDelayedSet turns preview off around the write and then restores it.
    ''' </summary>
    Private m_bStopPreview As Boolean = False
    ''' <summary>
    ''' Restarted on every user edit. TimeDelayedSet stops it when it runs.
    ''' </summary>
    Private WaitTimer As New System.Windows.Forms.Timer
    Private m_bLayoutDone As Boolean = False


    ''' <summary>
    ''' Re-evaluates visibility and range whenever the enabled state changes, before the base class
    ''' raises EnabledChanged.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        Me.InitControls()
        MyBase.OnEnabledChanged(e)
    End Sub

    ''' <summary>
    ''' Pulls the current device value into both controls before the base class repaints.
    ''' </summary>
    Public Overrides Sub Refresh()
        Me.RefreshControl()
        MyBase.Refresh()
    End Sub

    Private Sub sldControl_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles sldControl.ValueChanged

        If Me.m_bIgnoreControls Then Return

        ' Stopping and then starting resets the interval from this change instead of letting an
        ' earlier start elapse.
        WaitTimer.Stop()
        WaitTimer.Start()

        UpdateControl(False)
    End Sub

    Private Sub nudControl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudControl.ValueChanged

        If Me.m_bIgnoreControls Then Return

        Me.m_bIgnoreControls = True

        ' The slider is moved under the guard, so its own ValueChanged does not run
        ' UpdateControl(False). For example, 12.34 on the up-down with a factor of 100 sets the
        ' slider to 1234.
        Me.sldControl.Value = CInt(Me.nudControl.Value * m_dSliderFactor)

        Me.m_bIgnoreControls = False

        WaitTimer.Stop()
        WaitTimer.Start()
        UpdateControl(True)

    End Sub

    ''' <summary>
    ''' In preview mode this writes to PvwValue, otherwise to Value. For array attributes it reads
    ''' the whole array, replaces element m_AttrArrayIndex and assigns the array back, so the other
    ''' elements keep their device values. Integer attributes receive CLng of the value, which
    ''' rounds half to even, so 2.5 becomes 2.
    ''' </summary>
    Public Sub TimeDelayedSet(ByVal myObject As Object, ByVal myEventArgs As EventArgs)

        Dim dValues(16) As Double
        Dim nValues(16) As Integer
        Dim bStopPreview As Boolean
        bStopPreview = False

        ' Nothing is written for an attribute the device reports as unsupported.
        If Me.m_CaptAttrs.IsSupported(m_AttrID) = 0 Then Return
        WaitTimer.Stop()
        Me.m_bIgnoreCaptAttrEvents = True

        ' bStopPreview keeps what TurnPreviewOffOn returned, so the same value can be passed back
        ' afterwards to restore the preview state.
        If m_bStopPreview Then bStopPreview = m_CaptControls.TurnPreviewOffOn(m_CaptDevice, False)

        Try
            If Me.m_bPreview Then
                If m_bAttrArraySupport Then
                    If m_bValueTypeInt Then
                        nValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue
                        nValues(m_AttrArrayIndex) = CLng(m_dCurValue)
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue = nValues
                    Else
                        dValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue
                        dValues(m_AttrArrayIndex) = m_dCurValue
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue = dValues
                    End If
                Else
                    If Me.m_bValueTypeInt Then
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue = CLng(Me.m_dCurValue)
                    Else
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue = Me.m_dCurValue
                    End If
                End If

            Else
                If m_bAttrArraySupport Then
                    If Me.m_bValueTypeInt Then
                        nValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value
                        nValues(m_AttrArrayIndex) = CLng(m_dCurValue)
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value = nValues
                    Else
                        dValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value
                        dValues(m_AttrArrayIndex) = m_dCurValue
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value = dValues
                    End If
                Else
                    If Me.m_bValueTypeInt Then
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value = CLng(Me.m_dCurValue)
                    Else
                        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value = Me.m_dCurValue
                    End If
                End If
            End If
        Catch ex As System.Exception
            ' A failed write is reported with the attribute id in the message. Execution then
            ' continues, so the preview state and the event flag are still restored below.
            Me.m_App.ShowError("McCaptureDevice::Attributes!" & m_AttrID & ".Value - Write failed", Err, _
                                                                "ctlCaptSliderGroup", 0, Err.Number)
        End Try

        If m_bStopPreview Then m_CaptControls.TurnPreviewOffOn(m_CaptDevice, bStopPreview)

        Me.m_bIgnoreCaptAttrEvents = False

    End Sub

    ''' <summary>
    ''' The lock state is written straight to the attribute's Lock property, without going through
    ''' the timer.
    ''' </summary>
    Private Sub chkLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLock.CheckedChanged
        Dim CheckBox As CheckBox

        If Me.m_bIgnoreControls Then Return
        If Me.m_CaptAttrs.IsSupported(m_AttrID) = 0 Then Return

        Me.m_bIgnoreControls = True

        CheckBox = CType(sender, CheckBox)
        DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Lock = CheckBox.Checked

        Me.m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' For a supported attribute this shows the panel, loads the lock state when preview is
    ''' supported, and sets the ranges. Otherwise it hides every part, including the panel itself.
    ''' The lock checkbox is hidden in both branches; only its enabled and checked state differ.
    ''' </summary>
    Private Sub InitControls()

        If Me.m_CaptAttrs.IsSupported(m_AttrID) = 1 Then

            Me.Visible = True
            Me.nudControl.Enabled = True
            Me.sldControl.Enabled = True
            nudControl.Visible = True
            sldControl.Visible = True
            ' The image box is shown only when an image has been assigned.
            pbImage.Visible = Not (pbImage.Image Is Nothing)

            If Me.m_bSupportPvw Then
                Me.chkLock.Visible = False
                Me.chkLock.Enabled = True
                Me.chkLock.Checked = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Lock
            Else
                Me.chkLock.Visible = False
                Me.chkLock.Enabled = False
            End If

            SetControlRange(Me.m_CaptAttrs(m_AttrID), Me.m_bPreview)


        Else

            Me.nudControl.Enabled = False
            Me.sldControl.Enabled = False
            nudControl.Visible = False
            sldControl.Visible = False
            Me.chkLock.Enabled = False
            Me.chkLock.Visible = False
            pbImage.Visible = False
            Me.Visible = False

        End If

        '-----------------------------------------------------------------------------------------
        'If lock is not visible move the nudControl to the right
        If Not m_bLayoutDone Then
            If Not chkLock.Visible Then
                ' This is the gap between the two right edges. For example, if chkLock.Right is
                ' 300 and nudControl.Right is 260, the up-down moves 40 px right and the slider
                ' grows by 40 px to fill the space.
                Dim NudLeft = chkLock.Right - nudControl.Right
                nudControl.Left += NudLeft
                sldControl.Width += NudLeft
            End If
        End If
        '-----------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Asks the attribute for its preview or capture range. For array attributes it takes element
    ''' m_AttrArrayIndex of min, max and default, while inc is always used as a scalar. It then
    ''' scales the range onto the slider. For example, inc 0.01 gives a factor of 100, so min 0.01
    ''' and max 60000 map to slider values 1 through 6,000,000 with a step of 1.
    ''' </summary>
    Private Sub SetControlRange(ByVal CaptAttr As McCaptDevAttribute, ByVal bPreview As Boolean)

        Dim AttrID As mcCaptAttrIDs
        Dim oDef, oInc, oMinLim, oMaxLim As Object
        Dim oMin As Object = Nothing
        Dim oMax As Object = Nothing
        Dim lIncExp As Integer

        If CaptAttr Is Nothing Then
            Me.m_ControlRange.min = 0.01
            Me.m_ControlRange.max = 60000
            Me.m_ControlRange.inc = 0.01
            Me.m_ControlRange.def = 100
        End If

        AttrID = CaptAttr.AttrID

        If bPreview Then
            CaptAttr.GetPvwRangeExp(oMin, oMax, oInc, oDef, oMinLim, oMaxLim, lIncExp)
        Else
            CaptAttr.GetRangeExp(oMin, oMax, oInc, oDef, oMinLim, oMaxLim, lIncExp)
        End If


        If m_bAttrArraySupport Then
            Me.m_ControlRange.min = oMin(m_AttrArrayIndex)
        Else
            Me.m_ControlRange.min = oMin
        End If

        If Err.Number <> 0 Then
            Me.m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Min - Wrong data type", Err, _
                                                                "ctlCaptExposure", 0, Err.Number)
            Return
        End If

        If m_bAttrArraySupport Then
            Me.m_ControlRange.max = oMax(m_AttrArrayIndex)
        Else
            Me.m_ControlRange.max = oMax
        End If

        If Err.Number <> 0 Then
            Me.m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Max - Wrong data type", Err, _
                                                                "ctlCaptExposure", 0, Err.Number)
            Return
        End If

        Me.m_ControlRange.inc = oInc

        If Err.Number <> 0 Then
            Me.m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Step - Wrong data type", Err, _
                                                                "ctlCaptExposure", 0, Err.Number)
            Return
        End If

        If m_bAttrArraySupport Then
            Me.m_ControlRange.def = oDef(m_AttrArrayIndex)
        Else
            Me.m_ControlRange.def = oDef
        End If

        If Err.Number <> 0 Then
            Me.m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Default - Wrong data type", Err, _
                                                                "ctlCaptExposure", 0, Err.Number)
            Return
        End If

        ' For example, an inc of 0.5 gives a factor of 2, so a real value of 3.5 is slider value
        ' 7.
        Me.m_dSliderFactor = 1 / Me.m_ControlRange.inc

        ' Guarded because changing Minimum or Maximum can clamp the up-down's current value and
        ' raise its ValueChanged, which must not be treated as a user edit.
        Me.m_bIgnoreControls = True

        Me.sldControl.SliderFactor = m_dSliderFactor
        Me.sldControl.Minimum = CInt(Me.m_ControlRange.min * m_dSliderFactor)
        Me.sldControl.Maximum = CInt(Me.m_ControlRange.max * m_dSliderFactor)
        Me.sldControl.Step = CInt(Me.m_ControlRange.inc * m_dSliderFactor)

        Me.nudControl.Minimum = Me.m_ControlRange.min
        Me.nudControl.Maximum = Me.m_ControlRange.max
        Me.nudControl.Increment = Me.m_ControlRange.inc
        ' Derives the decimal places from inc: 0.01 gives 2, 0.25 gives 1 (floor of -0.6 is -1),
        ' and 1 or 5 give 0.
        Me.nudControl.DecimalPlaces = CInt(Math.Abs(Math.Floor(Math.Log10(m_ControlRange.inc))))

        ' This is the first point at which the panel starts reacting to user edits, since the
        ' constructor left the flag set.
        Me.m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' When bToScroll is True the up-down is the source; otherwise the slider value is divided by
    ''' the factor. Both controls are then written back under the guard so they agree; for example,
    ''' slider 1234 with factor 100 gives 12.34. This method does not write to the device.
    ''' </summary>
    Private Sub UpdateControl(ByVal bToScroll As Boolean)

        Me.m_bIgnoreCaptAttrEvents = True

        If bToScroll Then
            Me.m_dCurValue = Me.nudControl.Value
        Else
            Me.m_dCurValue = Me.sldControl.Value / m_dSliderFactor
        End If

        Me.m_bIgnoreControls = True
        Me.nudControl.Value = Me.m_dCurValue
        Me.sldControl.Value = CInt(Me.m_dCurValue * m_dSliderFactor)
        Me.m_bIgnoreControls = False

        Me.m_bIgnoreCaptAttrEvents = False

    End Sub

    ''' <summary>
    ''' Reads the preview or capture value from the device, taking the configured element when the
    ''' attribute is an array, and shows it in both controls.
    ''' </summary>
    Public Sub RefreshControl()


        Dim dValues(16) As Double
        Dim nValues(16) As Integer

        If Me.m_CaptAttrs.IsSupported(m_AttrID) = 0 Then Return

        If m_bAttrArraySupport Then
            If m_bValueTypeInt Then
                If m_bPreview Then
                    nValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue
                Else
                    nValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value
                End If
                m_dCurValue = nValues(m_AttrArrayIndex)
            Else
                If m_bPreview Then
                    dValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue
                Else
                    dValues = DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value
                End If
                m_dCurValue = dValues(m_AttrArrayIndex)
            End If
        Else
            If m_bPreview Then
                Me.m_dCurValue = CDbl(DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).PvwValue)
            Else
                Me.m_dCurValue = CDbl(DirectCast(Me.m_CaptAttrs(m_AttrID), IMcCaptDevAttribute2).Value)
            End If
        End If

        Me.m_bIgnoreControls = True


        ' Each control is compared before it is assigned, to skip redundant sets. The slider is
        ' compared in scaled units.
        If Me.nudControl.Value <> m_dCurValue Then Me.nudControl.Value = Me.m_dCurValue
        If Me.sldControl.Value <> m_dCurValue * m_dSliderFactor Then Me.sldControl.Value = CInt(m_dCurValue * m_dSliderFactor)

        Me.m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' Reacts to notifications for this panel's attribute. A value change triggers RefreshControl
    ''' and a range change triggers SetControlRange, but only for the mode, preview or capture, that
    ''' the panel currently shows.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)

        If Me.m_bIgnoreCaptAttrEvents Then Return

        '"Normalize" the values so we dont need to bother checking in the if's below:
        If PropChanged = 13261 Then                             ' 13213 == mcPvwValueChanged               13261
            PropChanged = 13213
        ElseIf PropChanged = 13252 Then                         ' 13201 == mcValueChanged                  13252
            PropChanged = 13201
        ElseIf PropChanged = 13259 Then                         ' 13211 == mcPvwRangeChanged               13259
            PropChanged = 13211
        ElseIf PropChanged = 13263 Then                         ' 13217 == mcPvwTargetValueChanged         13263
            PropChanged = 13217
        ElseIf PropChanged = 13255 Then                         ' 13207 == mcRangeChanged                  13255
            PropChanged = 13207
        End If

        ' Acts only on notifications for this panel's device instance, matched by reference, and
        ' for its attribute id.
        If CaptDevice Is Me.m_CaptDevice Then
            If CaptAttribute.AttrID = Me.m_AttrID Then

                ' Capture value and range changes matter only when not previewing. Preview value
                ' and range changes matter only in preview.
                If PropChanged = 13201 And Not Me.m_bPreview Then
                    Me.RefreshControl()
                ElseIf PropChanged = 13213 And Me.m_bPreview Then
                    Me.RefreshControl()
                ElseIf PropChanged = 13207 And Not Me.m_bPreview Then
                    Me.SetControlRange(Me.m_CaptAttrs(m_AttrID), Me.m_bPreview)
                ElseIf PropChanged = 13211 And Me.m_bPreview Then
                    Me.SetControlRange(Me.m_CaptAttrs(m_AttrID), Me.m_bPreview)
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Releases the references held by the panel, and stops and disposes the timer so it cannot
    ''' fire against a disposed panel.
    ''' </summary>
    Private Sub ctlCaptSliderGroup_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Me.m_App = Nothing
        Me.m_CaptControls = Nothing
        Me.m_Capture = Nothing
        Me.m_CaptDevice = Nothing
        Me.m_CaptAttrs = Nothing
        Me.WaitTimer.Stop()
        Me.WaitTimer.Dispose()
        Me.WaitTimer = Nothing

    End Sub
End Class

''' <summary>
''' A slider whose Customized mode ignores clicks on the track background and replaces the increase
''' and decrease buttons with coarse, rounded steps in real units, converting through SliderFactor.
''' </summary>
Friend Class Slider2
    Inherits DevComponents.DotNetBar.Controls.Slider
    Public Customized As Boolean = False
    Public SliderFactor As Double = 1

    Protected Overrides Sub OnValueChanging(ByVal e As DevComponents.DotNetBar.CancelIntValueEventArgs)
        If Customized Then
            With DirectCast(Me.HostItem, DevComponents.DotNetBar.SliderItem)
                ' Cancels the change when the mouse went down on the upper or lower track area, so
                ' in Customized mode those clicks do not move the value.
                e.Cancel = (.MouseDownPart = DevComponents.DotNetBar.eSliderPart.BackUpper) Or _
                           (.MouseDownPart = DevComponents.DotNetBar.eSliderPart.BackLower)
            End With
        End If
        MyBase.OnValueChanging(e)
    End Sub
    Protected Overrides Sub OnIncreaseButtonClick(ByVal e As System.EventArgs)
        If Customized Then
            Dim Min = Me.Minimum / SliderFactor
            Dim Max = Me.Maximum / SliderFactor
            ' The step is a tenth of the real range, but at least 1 unit.
            Dim v As Double = (Me.Value / Me.SliderFactor) + Math.Max((Max - Min) / 10.0, 1)
            ' Results under 1 in magnitude snap to 0, those under 10 round to an integer, and
            ' larger ones round to a multiple of 10. For example, with range 0 to 100, factor 100
            ' and Value 2500: 25 + 10 = 35, CInt(3.5) = 4, times 10 gives 40, so Value becomes
            ' 4000.
            If (-1 < v) And (v < 1) Then
                v = 0
            ElseIf (-10 < v) And (v < 10) Then
                v = CInt(v)
            Else
                v = CInt(v / 10) * 10
            End If
            v = Math.Max(v, Min)
            v = Math.Min(v, Max)
            ' Customized is cleared while Value is set, so OnValueChanging does not cancel this
            ' programmatic change because of the last MouseDownPart.
            Me.Customized = False
            Me.Value = CInt(v * Me.SliderFactor)
            Me.Customized = True
        End If
        MyBase.OnIncreaseButtonClick(e)
    End Sub
    Protected Overrides Sub OnDecreaseButtonClick(ByVal e As System.EventArgs)
        If Customized Then
            Dim Min As Double = Me.Minimum / SliderFactor
            Dim Max As Double = Me.Maximum / SliderFactor
            ' Mirrors the increase button. For example, with range 0 to 100 and a value of 5: 5 -
            ' 10 = -5, which stays -5 after rounding and is then clamped up to the minimum of 0.
            Dim v As Double = (Me.Value / Me.SliderFactor) - Math.Max((Max - Min) / 10.0, 1)
            If (-1 < v) And (v < 1) Then
                v = 0
            ElseIf (-10 < v) And (v < 10) Then
                v = CInt(v)
            Else
                v = CInt(v / 10) * 10
            End If
            v = Math.Max(v, Min)
            v = Math.Min(v, Max)
            Me.Customized = False
            Me.Value = CInt(v * Me.SliderFactor)
            Me.Customized = True
        End If
        MyBase.OnDecreaseButtonClick(e)
    End Sub
End Class
