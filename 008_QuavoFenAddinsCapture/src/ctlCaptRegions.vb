' Lets the user edit a capture device's region as left, top, width and height, either by typing in
' four numeric boxes or by dragging a rectangle on the preview overlay. The region is held in
' m_CurValue as left, top, right and bottom. Edits in the boxes update that array at once and
' reach the device attribute through WaitTimer; Refresh and device notifications go the other way,
' reading the attribute back into the array and the boxes. The lock state decides whether the
' preview value (PvwValue) or the acquisition value (Value) is read and written. Ranges must be
' applied to the boxes before values are assigned, so InitControls runs before RefreshControls.
Imports System.Math
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Capture
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.ObjectManager

<Guid("F65FECE3-AFFA-4388-AC06-CE27599C02BC"), CLSCompliant(False)> _
Partial Public Class ctlCaptRegions
    Inherits CaptureSubPanel

    ' Private declarations

    Private m_App As McApplication
    ''' <summary>
    ''' Device whose attribute collection m_CaptAttrs holds the region and binning attributes;
    ''' notifications from any other device are ignored.
    ''' </summary>
    Private m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Index of the region attribute within m_CaptAttrs; its value is a four-element array of left,
    ''' top, right and bottom.
    ''' </summary>
    Private m_SubRegionAttrID As mcCaptAttrIDs
    ''' <summary>
    ''' Index used to fetch the binning attribute in GetBinningValues.
    ''' </summary>
    Private m_BinningAttrID As mcCaptAttrIDs

    ''' <summary>
    ''' True selects PvwValue and the preview ranges, False selects Value and the acquisition
    ''' ranges; it is kept in step with m_LockState.
    ''' </summary>
    Private m_bPreview As Boolean
    ''' <summary>
    ''' True between the first and second click of ButtonXSetROI, while the overlay rectangle is
    ''' being edited.
    ''' </summary>
    Private m_bSettingROI As Boolean
    Private WithEvents m_GraphOverlay As McGraphOverlay
    ''' <summary>
    ''' Rectangle on the preview overlay that mirrors the region, in binned pixels relative to the
    ''' region's top-left corner.
    ''' </summary>
    Private m_GraphOvlyRectObj As McGraphObjRect
    ''' <summary>
    ''' Set while the code itself moves the rectangle, so the overlay's move events do not feed the
    ''' position straight back.
    ''' </summary>
    Private m_bIgnoreOvlEvents As Boolean

    ''' <summary>
    ''' Starts True so ValueChanged and CheckedChanged events raised while the designer builds the
    ''' controls are dropped; every method that assigns control values sets it around the
    ''' assignments.
    ''' </summary>
    Private m_bIgnoreControls As Boolean = True
    ''' <summary>
    ''' Set around each write to the region or Lock attribute, so a change notification raised by
    ''' that write does not refresh the controls in the middle of an edit.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean = True

    ''' <summary>
    ''' Limits per coordinate in the same order as m_CurValue: index 0 left, 1 top, 2 right, 3
    ''' bottom. Indexes 2 and 3 also limit the right and bottom edges in nudROI_ValueChanged.
    ''' </summary>
    Private m_ControlRange(3) As CaptAttrRange
    ''' <summary>
    ''' Working region in unbinned device pixels as left, top, right, bottom, with right and bottom
    ''' inclusive, so width is right - left + 1.
    ''' </summary>
    Private m_CurValue(3) As Integer
    Private m_CaptControls As McAddInCaptureControls

    ''' <summary>
    ''' Loaded from the "ResetCaptureRegion" option on every RefreshControls.
    ''' </summary>
    Private m_bResetCaptureRegion As Boolean = False
    ''' <summary>
    ''' Starts as locked until Refresh reads the stored state for "CaptRegionPanel".
    ''' </summary>
    Private m_LockState As CaptLockState = CaptLockState.clsLocked

    ''' <summary>
    ''' Debounces edits: nudROI_ValueChanged restarts it on every change, and ControlsDelayedSet
    ''' writes the region once after the changes pause, then stops it.
    ''' </summary>
    Private WaitTimer As New Timer()


    Sub New()
        m_bIgnoreControls = True
        m_bIgnoreCaptAttrEvents = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Attached here and removed in ctlCaptRegions_Disposed, so the tick cannot reach a
        ' disposed control.
        AddHandler WaitTimer.Tick, AddressOf ControlsDelayedSet
    End Sub

    ''' <summary>
    ''' Entry point for bringing the panel up to date. It reads the stored lock state, derives the
    ''' preview flag from it, then applies ranges before values so no numeric box is given a value
    ''' outside its old limits.
    ''' </summary>
    Public Overrides Sub Refresh()
        ' The read side of AcquirePreviewLock; the check-box handler stores a new state through
        ' the same property with the same key.
        m_LockState = m_CaptControls.AcquirePreviewLock("CaptRegionPanel")
        m_bPreview = IIf(m_LockState = CaptLockState.clsPreview, True, False)

        InitControls()
        RefreshControls()

        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Turns a change in one box into new region edges and keeps the paired box consistent. For
    ''' example, with left 10, typing width 100 gives right 10 + 100 - 1 = 109. Top and height
    ''' follow the same rules as left and width. The attribute is not written here; the timer does
    ''' that.
    ''' </summary>
    Private Sub nudROI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudROILeft.ValueChanged, nudROITop.ValueChanged, nudROIWidth.ValueChanged, nudROIHeight.ValueChanged
        If m_bIgnoreControls Then Exit Sub
        ' Set before the width or height box is corrected, so the ValueChanged that correction
        ' raises exits at the guard above instead of recomputing the edges.
        m_bIgnoreControls = True

        If sender Is nudROILeft Then
            m_CurValue(0) = nudROILeft.Value
            ' Moving the left edge keeps the width: left 0 to 50 with width 100 moves right from
            ' 99 to 149. Right is only moved while the new right stays within its range;
            ' otherwise right stays and the width shown follows.
            If m_CurValue(0) + nudROIWidth.Value - 1 <= m_ControlRange(2).max Then m_CurValue(2) = m_CurValue(0) + nudROIWidth.Value - 1
            nudROIWidth.Value = m_CurValue(2) - m_CurValue(0) + 1
        ElseIf sender Is nudROITop Then
            m_CurValue(1) = nudROITop.Value
            ' Same rule for the vertical axis: top 20 with height 50 moves the bottom to 69 when
            ' 69 is within the bottom range; otherwise the bottom stays and the shown height
            ' shrinks.
            If m_CurValue(1) + nudROIHeight.Value - 1 <= m_ControlRange(3).max Then m_CurValue(3) = m_CurValue(1) + nudROIHeight.Value - 1
            nudROIHeight.Value = m_CurValue(3) - m_CurValue(1) + 1
        ElseIf sender Is nudROIWidth Then
            ' Left stays and the right edge follows the width; the width box's own limits are the
            ' only bound applied here.
            m_CurValue(2) = m_CurValue(0) + nudROIWidth.Value - 1
        ElseIf sender Is nudROIHeight Then
            m_CurValue(3) = m_CurValue(1) + nudROIHeight.Value - 1
        End If
        ' bring back the control events
        m_bIgnoreControls = False

        WaitTimer.Stop()
        ' Stopping before starting restarts the countdown, so a run of quick edits leads to a
        ' single attribute write.
        WaitTimer.Start()
    End Sub

    ''' <summary>
    ''' Makes the three mode boxes act as one choice. Only a box being checked has an effect;
    ''' unchecking the current box changes nothing. A new state is stored for "CaptRegionPanel", the
    ''' button caption is updated, the Lock attribute is set, and ranges and values are reloaded for
    ''' the new mode.
    ''' </summary>
    Private Sub chkLocked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocked.CheckedChanged, chkPreview.CheckedChanged, chkAcquire.CheckedChanged
        If m_bIgnoreControls Then Exit Sub
        ' The other two boxes are unchecked inside each branch; this flag stops those changes from
        ' re-entering the handler.
        m_bIgnoreControls = True
        If sender Is chkAcquire Then
            If chkAcquire.Checked Then
                chkPreview.Checked = False
                chkLocked.Checked = False
                m_LockState = CaptLockState.clsAcquire
                m_CaptControls.AcquirePreviewLock("CaptRegionPanel") = m_LockState
                btnLocked.Text = My.Resources.Resources.sCapture
                m_bPreview = False
                ' Acquire and preview clear the attribute's Lock (LockControls(True) writes Lock =
                ' False), and the locked mode sets it. m_bPreview is already set, so InitControls
                ' then loads the matching range.
                LockControls(True)
                InitControls()
                RefreshControls()
            End If
        ElseIf sender Is chkPreview Then
            If chkPreview.Checked Then
                chkAcquire.Checked = False
                chkLocked.Checked = False
                m_LockState = CaptLockState.clsPreview
                m_CaptControls.AcquirePreviewLock("CaptRegionPanel") = m_LockState
                btnLocked.Text = My.Resources.Resources.sPreview
                m_bPreview = True
                LockControls(True)
                InitControls()
                RefreshControls()
            End If
        ElseIf sender Is chkLocked Then
            If chkLocked.Checked Then
                chkAcquire.Checked = False
                chkPreview.Checked = False
                m_LockState = CaptLockState.clsLocked
                m_CaptControls.AcquirePreviewLock("CaptRegionPanel") = m_LockState
                btnLocked.Text = My.Resources.Resources.sLocked
                m_bPreview = False
                LockControls(False)
                InitControls()
                RefreshControls()
            End If
        End If
        m_bIgnoreControls = False
    End Sub

    ''' <summary>
    ''' Reacts to change notifications for the region attribute of this panel's device. Extended
    ''' notification codes are first folded into base codes, so the branches below only compare base
    ''' codes. Value codes re-read the region, range codes re-apply the limits, and 13211 derives
    ''' the lock state from the attribute's Lock flag.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)
        If m_bIgnoreCaptAttrEvents Then Exit Sub

        ' workaround because not all extensions are implemented
        If PropChanged = 13261 Then ' PvwValueExp
            PropChanged = 13213 ' PvwValue
        ElseIf PropChanged = 13252 Then ' #mcCaptDevAttrChangeRangeExp
            PropChanged = 13201 ' #mcCaptDevAttrChangeRange 
        ElseIf PropChanged = 13259 Then ' PvwChangeRangeExp
            PropChanged = 13211 ' PvwChangeRange
        ElseIf PropChanged = 13263 Then ' PvwChangeValueExp
            PropChanged = 13217 ' PvwChangeValue
        ElseIf PropChanged = 13255 Then
            PropChanged = 13207
        End If
        ' Both the device and the attribute must match; notifications about other attributes or
        ' devices are dropped.
        If CaptDevice IsNot m_CaptDevice Then Exit Sub
        If CaptAttribute.AttrID <> m_SubRegionAttrID Then Exit Sub

        If PropChanged = 13201 Then
            RefreshControls()
        ElseIf PropChanged = 13207 Or PropChanged = 13205 Then
            ' Only the limits are reloaded; the values in the boxes are left as they are.
            SetControlRange(m_CaptAttrs(m_SubRegionAttrID), m_bPreview)
        ElseIf PropChanged = 13211 Then
            ' An unlocked attribute means the preview region is edited separately, so the panel
            ' switches to preview mode; a locked one returns it to locked mode. The state is
            ' stored again so Refresh restores it.
            If CaptAttribute.Lock = False Then
                m_LockState = CaptLockState.clsPreview
                m_bPreview = True
            Else
                m_LockState = CaptLockState.clsLocked
                m_bPreview = False
            End If
            m_CaptControls.AcquirePreviewLock("CaptRegionPanel") = m_LockState
            RefreshControls()
        ElseIf PropChanged = 13213 Then
            RefreshControls()
        ElseIf PropChanged = 13215 Or PropChanged = 13217 Then
            SetControlRange(m_CaptAttrs(m_SubRegionAttrID), m_bPreview)
        End If

        Return
    End Sub

    ''' <summary>
    ''' Detaches the timer's handler and drops the capture references when the control is disposed.
    ''' </summary>
    Private Sub ctlCaptRegions_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler WaitTimer.Tick, AddressOf ControlsDelayedSet
        ' Any code for disposing those objects
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
    End Sub

    ''' <summary>
    ''' Prepares the controls for the current mode. It enables the four boxes, applies the range for
    ''' that mode, and syncs the check boxes, button caption and group title with m_LockState. All
    ''' of this runs while control events are ignored.
    ''' </summary>
    Private Sub InitControls()
        ' Set the acquisition region range, step, etc
        '===========================================
        m_bIgnoreControls = True
        nudROIWidth.Enabled = True
        nudROILeft.Enabled = True
        nudROIHeight.Enabled = True
        nudROITop.Enabled = True
        ' Must run before RefreshControls assigns values, because the limits depend on whether the
        ' preview or the acquisition range is used.
        SetControlRange(m_CaptAttrs(m_SubRegionAttrID), m_bPreview)

        Select Case m_LockState
            Case CaptLockState.clsAcquire
                btnLocked.Text = My.Resources.Resources.sCapture
                chkAcquire.Checked = True
                chkPreview.Checked = False
                chkLocked.Checked = False
                ' Assumes the control sits two levels below a McCapturePanel; any other parent
                ' makes this cast fail. The acquire and locked states share one title; only
                ' preview has its own.
                CType(Me.Parent.Parent, McCapturePanel).bxRegions.Text = My.Resources.Resources.cCaptRegionPanelAcquireTitle

            Case CaptLockState.clsPreview
                btnLocked.Text = My.Resources.Resources.sPreview
                chkAcquire.Checked = False
                chkPreview.Checked = True
                chkLocked.Checked = False
                CType(Me.Parent.Parent, McCapturePanel).bxRegions.Text = My.Resources.Resources.cCaptRegionPanelPreviewTitle

            Case CaptLockState.clsLocked
                btnLocked.Text = My.Resources.Resources.sLocked
                chkAcquire.Checked = False
                chkPreview.Checked = False
                chkLocked.Checked = True
                CType(Me.Parent.Parent, McCapturePanel).bxRegions.Text = My.Resources.Resources.cCaptRegionPanelAcquireTitle

        End Select

        ' bring back the control events
        m_bIgnoreControls = False

        SetSuperToolTip(nudROILeft, My.Resources.SuperToolTips.sROICoordinates, Nothing, My.Resources.SuperToolTips.sROICoordinatesInfo, Nothing)
        SetSuperToolTip(nudROITop, My.Resources.SuperToolTips.sROICoordinates, Nothing, My.Resources.SuperToolTips.sROICoordinatesInfo, Nothing)
        SetSuperToolTip(nudROIWidth, My.Resources.SuperToolTips.sROICoordinates, Nothing, My.Resources.SuperToolTips.sROICoordinatesInfo, Nothing)
        SetSuperToolTip(nudROIHeight, My.Resources.SuperToolTips.sROICoordinates, Nothing, My.Resources.SuperToolTips.sROICoordinatesInfo, Nothing)
        SetSuperToolTip(ButtonXReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
        SetSuperToolTip(ButtonXSetROI, My.Resources.SuperToolTips.sSetROI, Nothing, My.Resources.SuperToolTips.sSetROIInfo, Nothing)
        SetSuperToolTip(btnLocked, My.Resources.SuperToolTips.sLocked, Nothing, My.Resources.SuperToolTips.sLockedInfo, Nothing)

    End Sub

    ''' <summary>
    ''' Writes m_CurValue to the region attribute at once, to PvwValue in preview mode and to Value
    ''' otherwise; ButtonXReset and the overlay save path use it instead of waiting for the timer.
    ''' </summary>
    Private Sub UpdateControls()
        m_bIgnoreCaptAttrEvents = True
        If m_bPreview Then
            m_CaptAttrs(m_SubRegionAttrID).PvwValue = m_CurValue
        Else
            m_CaptAttrs(m_SubRegionAttrID).Value = m_CurValue
        End If
        m_bIgnoreCaptAttrEvents = False
    End Sub
    ''' <summary>
    ''' Tick handler of WaitTimer: it performs the same write as UpdateControls after the user
    ''' pauses, then stops the timer so the tick fires only once per burst of edits.
    ''' </summary>
    Public Sub ControlsDelayedSet(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        m_bIgnoreCaptAttrEvents = True
        If m_bPreview Then
            m_CaptAttrs(m_SubRegionAttrID).PvwValue = m_CurValue
        Else
            m_CaptAttrs(m_SubRegionAttrID).Value = m_CurValue
        End If
        m_bIgnoreCaptAttrEvents = False

        WaitTimer.Stop()
    End Sub

    ''' <summary>
    ''' Reads the region from the attribute for the current mode and shows it. Left and top are
    ''' shown directly; width and height are computed from the inclusive edges, so (0, 0, 1023, 767)
    ''' shows as 1024 x 768. It then re-reads the stored lock state and syncs the mode boxes, all
    ''' while control events are ignored.
    ''' </summary>
    Private Sub RefreshControls()
        Dim v As Object

        ' Refresh the acquisition controls
        '=================================
        m_bIgnoreControls = True

        If m_bPreview Then
            ' The attribute value is read as an indexable object with four entries in left, top,
            ' right, bottom order.
            v = m_CaptAttrs(m_SubRegionAttrID).PvwValue
        Else
            v = m_CaptAttrs(m_SubRegionAttrID).Value
        End If

        m_CurValue(0) = v(0)
        m_CurValue(1) = v(1)
        m_CurValue(2) = v(2)
        m_CurValue(3) = v(3)

        nudROILeft.Value = m_CurValue(0)
        nudROITop.Value = m_CurValue(1)
        nudROIWidth.Value = m_CurValue(2) - m_CurValue(0) + 1
        nudROIHeight.Value = m_CurValue(3) - m_CurValue(1) + 1

        m_bResetCaptureRegion = m_CaptControls.CaptOption("ResetCaptureRegion", False)

        ' Read again here so a state stored elsewhere through the same key is reflected even when
        ' Refresh was not the caller.
        m_LockState = m_CaptControls.AcquirePreviewLock("CaptRegionPanel")

        Select Case m_LockState
            Case CaptLockState.clsAcquire
                btnLocked.Text = My.Resources.Resources.sCapture
                chkAcquire.Checked = True
                chkPreview.Checked = False
                chkLocked.Checked = False
                CType(Me.Parent.Parent, McCapturePanel).bxRegions.Text = My.Resources.Resources.cCaptRegionPanelAcquireTitle

            Case CaptLockState.clsPreview
                btnLocked.Text = My.Resources.Resources.sPreview
                chkAcquire.Checked = False
                chkPreview.Checked = True
                chkLocked.Checked = False
                CType(Me.Parent.Parent, McCapturePanel).bxRegions.Text = My.Resources.Resources.cCaptRegionPanelPreviewTitle

            Case CaptLockState.clsLocked
                btnLocked.Text = My.Resources.Resources.sLocked
                chkAcquire.Checked = False
                chkPreview.Checked = False
                chkLocked.Checked = True
                CType(Me.Parent.Parent, McCapturePanel).bxRegions.Text = My.Resources.Resources.cCaptRegionPanelAcquireTitle

        End Select

        ' turn on event handling
        m_bIgnoreControls = False

    End Sub

    ''' <summary>
    ''' Sets the region attribute's Lock to the opposite of bUnlock, but only when the attribute is
    ''' supported and has a preview value; otherwise nothing is written.
    ''' </summary>
    Private Sub LockControls(Optional ByVal bUnlock As Boolean = False)
        m_bIgnoreCaptAttrEvents = True

        If m_CaptAttrs.IsSupported(m_SubRegionAttrID) = 1 AndAlso m_CaptAttrs(m_SubRegionAttrID).SupportPvw Then
            m_CaptAttrs(m_SubRegionAttrID).Lock = Not (bUnlock)
        End If

        m_bIgnoreCaptAttrEvents = False
    End Sub

    ''' <summary>
    ''' Fills m_ControlRange from the attribute's preview or acquisition range and applies it to the
    ''' four boxes. With no attribute, fixed limits of 1 to 1023 are stored and the method returns
    ''' without touching the boxes or the size label.
    ''' </summary>
    Private Sub SetControlRange(ByVal CaptAttr As McCaptDevAttribute, ByVal bPreview As Boolean)
        ' Check if CaptAttr is nothing
        If CaptAttr Is Nothing Then
            m_ControlRange(0).min = 1
            m_ControlRange(0).max = 1023
            m_ControlRange(0).inc = 1
            m_ControlRange(0).def = 1
            m_ControlRange(1).min = 1
            m_ControlRange(1).max = 1023
            m_ControlRange(1).inc = 1
            m_ControlRange(1).def = 1
            m_ControlRange(2).min = 1
            m_ControlRange(2).max = 1023
            m_ControlRange(2).inc = 1
            m_ControlRange(2).def = 1023
            m_ControlRange(3).min = 1
            m_ControlRange(3).max = 1023
            m_ControlRange(3).inc = 1
            m_ControlRange(3).def = 1023
            Exit Sub
        End If

        Dim AttrID As mcCaptAttrIDs = CaptAttr.AttrID
        Dim vMin, vMax, vDef, vStep, vTableValue, vPvwTableValue As Object
        Dim nRangeCnt As Integer
        vMin = Nothing : vMax = Nothing : vStep = Nothing : vDef = Nothing
        vTableValue = Nothing : vPvwTableValue = Nothing : nRangeCnt = Nothing

        If bPreview Then
            ' Both calls return four-element arrays for the minimum, maximum and default, and one
            ' step value that is shared by all four coordinates.
            CaptAttr.GetPvwRangeExp(vMin, vMax, vStep, vDef, vPvwTableValue, vTableValue, nRangeCnt)
        Else
            CaptAttr.GetRangeExp(vMin, vMax, vStep, vDef, vTableValue, vPvwTableValue, nRangeCnt)
        End If

        m_ControlRange(0).min = vMin(0)
        ' Each copy is followed by an Err.Number check; when it is non-zero the error is shown and
        ' the method returns, leaving the later entries as they were from the previous call.
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Min(0) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(1).min = vMin(1)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Min(1) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(2).min = vMin(2)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Min(2) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(3).min = vMin(3)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Min(2) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(0).max = vMax(0)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Max(0) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(1).max = vMax(1)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Max(1) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(2).max = vMax(2)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Max(2) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(3).max = vMax(3)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Max(2) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(0).inc = vStep
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(1).inc = vStep
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(2).inc = vStep
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(3).inc = vStep
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(0).def = vDef(0)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Default(0) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(1).def = vDef(1)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Default(1) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If

        m_ControlRange(2).def = vDef(2)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Default(2) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If
        m_ControlRange(3).def = vDef(3)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".GetRangeExp.Default(2) - Wrong data type", Err, "ctlCaptWhiteBal", 0, Err.Number)
            Exit Sub
        End If


        ' Check wrong values
        '===================
        If m_ControlRange(0).inc = 0 Or m_ControlRange(0).inc > m_ControlRange(0).max Then
            ' A step of 0 or above the maximum is reported and replaced by 1, so the box can still
            ' move.
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Step = 0 or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(0).inc = 1
        End If
        If m_ControlRange(1).inc = 0 Or m_ControlRange(1).inc > m_ControlRange(1).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Step = 0 or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(1).inc = 1
        End If
        If m_ControlRange(2).inc = 0 Or m_ControlRange(2).inc > m_ControlRange(2).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Step = 0 or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(2).inc = 1
        End If
        If m_ControlRange(3).inc = 0 Or m_ControlRange(3).inc > m_ControlRange(3).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Step = 0 or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(3).inc = 1
        End If

        ' A default outside min..max is reported and replaced by the minimum.
        If m_ControlRange(0).def > m_ControlRange(0).max Or m_ControlRange(0).def < m_ControlRange(0).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Default < .Min or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(0).def = m_ControlRange(0).min
        End If
        If m_ControlRange(1).def > m_ControlRange(1).max Or m_ControlRange(1).def < m_ControlRange(1).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Default < .Min or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(1).def = m_ControlRange(1).min
        End If
        If m_ControlRange(2).def > m_ControlRange(2).max Or m_ControlRange(2).def < m_ControlRange(2).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Default < .Min or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(2).def = m_ControlRange(2).min
        End If
        If m_ControlRange(3).def > m_ControlRange(3).max Or m_ControlRange(3).def < m_ControlRange(3).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & AttrID & ".Default < .Min or > .Max", Err, "McDlgCaptExposure", 0, Err.Number)
            m_ControlRange(3).def = m_ControlRange(3).min
        End If

        ' Set now the range
        m_bIgnoreControls = True
        ' Control events are ignored here because changing Minimum or Maximum can clamp the
        ' current value and raise ValueChanged.
        nudROILeft.Minimum = m_ControlRange(0).min
        nudROILeft.Maximum = m_ControlRange(0).max
        nudROILeft.Increment = m_ControlRange(0).inc
        nudROITop.Minimum = m_ControlRange(1).min
        nudROITop.Maximum = m_ControlRange(1).max
        nudROITop.Increment = m_ControlRange(1).inc
        nudROIWidth.Minimum = m_ControlRange(2).min
        ' The stored maximum is the largest right-edge coordinate, and width = right - left + 1,
        ' so the widest frame is max + 1: a maximum of 1023 allows width 1024.
        nudROIWidth.Maximum = m_ControlRange(2).max + 1 ' des't know if there asymetric values
        nudROIWidth.Increment = m_ControlRange(2).inc
        nudROIHeight.Minimum = m_ControlRange(3).min
        nudROIHeight.Maximum = m_ControlRange(3).max + 1 ' des't know if there asymetric values
        nudROIHeight.Increment = m_ControlRange(3).inc
        m_bIgnoreControls = False

        ' Shows the full frame size as (max + 1) x (max + 1) for the horizontal and vertical axes,
        ' for example "1024 x 768" for maxima 1023 and 767.
        lblFullSize.Text = String.Format(My.Resources.Resources.sFullSize & ": {0:D} x {1:D}", CInt(m_ControlRange(2).max + 1), CInt(m_ControlRange(3).max + 1))
    End Sub

    ''' <summary>
    ''' Ends the overlay editing session. It removes the preview overlay and its rectangle, clears
    ''' both references, and restores the button caption. Because m_GraphOverlay is declared
    ''' WithEvents, setting it to Nothing also detaches the overlay event handlers.
    ''' </summary>
    Private Sub CloseSetROITool()
        m_CaptControls.DestroyPreviewOverlay(m_CaptDevice)

        If m_GraphOvlyRectObj IsNot Nothing Then
            m_GraphOvlyRectObj.Remove(False)
        End If
        m_GraphOvlyRectObj = Nothing
        m_GraphOverlay = Nothing
        ButtonXSetROI.Text = My.Resources.Resources.cSetROI
        m_bSettingROI = False
    End Sub

    ''' <summary>
    ''' Toggles overlay editing of the region. The first click starts the preview if needed, places
    ''' a rectangle from the current region and selects the selection tool. The second click
    ''' converts the rectangle back into device coordinates, writes it to the attribute and closes
    ''' the tool.
    ''' </summary>
    Private Sub ButtonXSetROI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXSetROI.Click

        If Not m_CaptDevice.IsPreviewOn Then
            m_App.Commands("CameraPreview").Execute()
        End If

        If Not m_bSettingROI Then

            ' initialize the preview Overlay
            '========================================
            m_GraphOverlay = m_CaptControls.GetPreviewOverlay(m_CaptDevice)
            If m_GraphOverlay IsNot Nothing Then
                ' Creates the rectangle, or reuses the first object on the overlay, and positions
                ' it from m_CurValue before the selection tool is chosen.
                iROICreate(True)
                m_GraphOverlay.SelectTool("McGraphToolSelect", "", 0)
            End If

            ButtonXSetROI.Text = My.Resources.Resources.cSaveROI
            m_bSettingROI = True
        Else
            ' The rectangle must be read before CloseSetROITool removes it; bToAttr True writes
            ' the result and refreshes the boxes.
            iROIPvwUpdate(False, True)
            CloseSetROITool()
        End If

    End Sub

    ''' <summary>
    ''' Resets the region to the full range, with left and top at their minimums and right and
    ''' bottom at their maximums. With the fallback limits this gives (1, 1, 1023, 1023). Any
    ''' overlay session is closed first, the value is written at once, and it is then read back so
    ''' the boxes show what the device accepted.
    ''' </summary>
    Private Sub ButtonXReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXReset.Click

        If m_bSettingROI Then
            CloseSetROITool()
        End If

        m_CurValue(0) = m_ControlRange(0).min
        m_CurValue(1) = m_ControlRange(1).min
        m_CurValue(2) = m_ControlRange(2).max
        m_CurValue(3) = m_ControlRange(3).max
        UpdateControls()
        RefreshControls()
    End Sub

    ''' <summary>
    ''' Makes sure the overlay holds the rectangle used for editing. An existing first object is
    ''' reused; otherwise a half-opaque, filled rectangle is added that can be selected, moved and
    ''' resized but not edited. bShow adds the visible style.
    ''' </summary>
    Private Sub iROICreate(ByVal bShow As Boolean)
        If m_GraphOverlay Is Nothing Then Exit Sub

        ' Find if we have already the ROI
        '================================
        m_GraphOvlyRectObj = Nothing
        If m_GraphOverlay.Count > 0 AndAlso m_GraphOvlyRectObj Is Nothing Then
            Dim vObj As Object
            ' Taken as the editing rectangle whenever the overlay already holds objects; the
            ' object is cast to McGraphObjRect.
            vObj = m_GraphOverlay(1)
            If vObj IsNot Nothing Then
                m_GraphOvlyRectObj = CType(vObj, McGraphObjRect)
                vObj = Nothing
            End If
        End If

        ' create the object , if not yet existing
        '========================================
        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = m_GraphOverlay.Add("McGraphObjRect", , False)
            If m_GraphOvlyRectObj IsNot Nothing Then
                With m_GraphOvlyRectObj
                    .ZoomWithImage = True
                    .FillColor = &H808000
                    .FillStyle = mcGraphObjFillStyle.mcGraphObjFillSolid
                    .Opacity = 50
                    .BorderColor = 0
                    .BorderWidth = 1

                    Dim eEnabled As mcGraphObjStyle
                    eEnabled = .Style(mcGraphObjStyle.mcGraphObjStyleAll)

                    eEnabled = eEnabled Or mcGraphObjStyle.mcGraphObjStyleResizeable
                    eEnabled = eEnabled Or mcGraphObjStyle.mcGraphObjStyleSelectable
                    eEnabled = eEnabled Or mcGraphObjStyle.mcGraphObjStyleMovable
                    eEnabled = eEnabled And Not (mcGraphObjStyle.mcGraphObjStyleEditable)

                    If bShow Then eEnabled = eEnabled Or mcGraphObjStyle.mcGraphObjStyleVisible

                    ' Positioned from the current region before its style is applied and creation
                    ' is reported complete, so it appears where the region is.
                    iROIPvwUpdate(True, False)
                    .Selected = True
                    .Style(mcGraphObjStyle.mcGraphObjStyleAll) = eEnabled
                    .NotifyCreationComplete()
                End With
            End If
        End If


    End Sub

    ''' <summary>
    ''' Converts between the device region and the overlay rectangle using the binning factors. With
    ''' bToPvw, m_CurValue is divided by binning and placed on the overlay. Otherwise the rectangle
    ''' bounds are read, offset by the region origin and, with bToAttr, multiplied back and written.
    ''' vRegion, when it is a four-element array, replaces the computed rectangle.
    ''' </summary>
    Private Sub iROIPvwUpdate(ByVal bToPvw As Boolean, ByVal bToAttr As Boolean, Optional ByVal vRegion As Object = Nothing)

        If m_GraphOvlyRectObj Is Nothing Then Exit Sub
        ' ROI
        Dim iROI(3) As Integer

        ' Binning
        Dim iXBin As Integer
        Dim iYBin As Integer
        ' Both factors are at least 1 (the fallback when binning is unsupported), so the divisions
        ' below cannot divide by zero.
        GetBinningValues(iXBin, iYBin)

        If bToPvw Then
            '----------------------------------------------
            ' set the ROI to overlay object
            iROI(0) = m_CurValue(0) / iXBin
            ' Integer assignment rounds the quotient: a left of 101 with binning 2 gives 50.5,
            ' which becomes 50.
            iROI(1) = m_CurValue(1) / iYBin
            iROI(2) = m_CurValue(2) / iXBin
            iROI(3) = m_CurValue(3) / iYBin
            If vRegion IsNot Nothing AndAlso IsArray(vRegion) AndAlso UBound(vRegion, 1) = 3 Then
                iROI(0) = vRegion(0)
                iROI(1) = vRegion(1)
                iROI(2) = vRegion(2)
                iROI(3) = vRegion(3)
            End If

            ' Set the overlay to begin coord 0,0
            If iROI(0) OrElse iROI(1) Then
                iROI(2) = iROI(2) - iROI(0)
                iROI(3) = iROI(3) - iROI(1)
                iROI(0) = 0
                iROI(1) = 0
            End If

            ' check the region minimum size
            If (iROI(2) - iROI(0) >= CInt((m_CurValue(2) - m_CurValue(0)) / iXBin)) AndAlso _
               (iROI(3) - iROI(1) >= CInt((m_CurValue(3) - m_CurValue(1)) / iYBin)) Then
                ' When the rectangle spans the whole region, it is inset by a quarter so the
                ' handles can be grabbed. For (0, 0, 1023, 767) at binning 1 this gives left 256,
                ' top 192, and corner 1023 - 255.75 ≈ 767 and 767 - 191.75 ≈ 575.
                iROI(0) = iROI(0) + iROI(2) / 4
                iROI(1) = iROI(1) + iROI(3) / 4
                iROI(2) = iROI(2) - iROI(2) / 4
                iROI(3) = iROI(3) - iROI(3) / 4
            End If


            Try
                ' renew the overlay
                m_bIgnoreOvlEvents = True
                ' The rectangle is moved to the top-left corner, then handle 5 is moved to the
                ' second corner. Overlay events are suppressed during the two calls.
                m_GraphOvlyRectObj.SetPosition(iROI(0), iROI(1), False, False)
                m_GraphOvlyRectObj.SetHandle(5, iROI(2), iROI(3), False, False)
                m_bIgnoreOvlEvents = False
            Catch ex As Exception

            End Try


        Else
            ' read the ROI from the overlay object
            Dim vBounds(3) As Single
            m_GraphOvlyRectObj.GetBounds(vBounds(0), vBounds(1), vBounds(2), vBounds(3))
            iROI(0) = vBounds(0)
            iROI(1) = vBounds(1)
            iROI(2) = vBounds(2)
            iROI(3) = vBounds(3)

            ' Negative bounds, from dragging past the image edge, are clamped to 0 before the
            ' region origin is added back.
            If iROI(0) < 0 Then
                iROI(0) = 0
            End If
            If iROI(1) < 0 Then
                iROI(1) = 0
            End If

            ' convert the overlay values
            iROI(0) = iROI(0) + m_CurValue(0) / iXBin
            iROI(1) = iROI(1) + m_CurValue(1) / iYBin
            iROI(2) = iROI(2) + m_CurValue(0) / iXBin
            iROI(3) = iROI(3) + m_CurValue(1) / iYBin

            ' write back to the attributes
            If bToAttr Then
                ' Multiplying by binning returns to unbinned device pixels: an overlay left of 128
                ' at binning 2 becomes 256.
                m_CurValue(0) = iROI(0) * iXBin
                m_CurValue(1) = iROI(1) * iYBin
                m_CurValue(2) = iROI(2) * iXBin
                m_CurValue(3) = iROI(3) * iYBin

                UpdateControls()
                RefreshControls()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Called while the user drags a handle; it calls iROIPvwUpdate without writing, so the
    ''' attribute changes only when the region is saved.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer) Handles m_GraphOverlay.ObjectHandleMoved
        If m_bIgnoreOvlEvents Then Exit Sub
        iROIPvwUpdate(False, False)
    End Sub

    Private Sub m_GraphOverlay_ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj) Handles m_GraphOverlay.ObjectMoved
        If m_bIgnoreOvlEvents Then Exit Sub
        iROIPvwUpdate(False, False)
    End Sub

    ''' <summary>
    ''' Choosing another tool on the overlay ends the session without saving the rectangle.
    ''' </summary>
    Private Sub m_GraphOverlay_ToolDeselected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer) Handles m_GraphOverlay.ToolDeselected
        CloseSetROITool()
    End Sub

    ''' <summary>
    ''' Returns the horizontal and vertical binning factors, defaulting to 1 when binning is
    ''' unsupported or cannot be read, or when the preview value is asked for and the attribute has
    ''' none. The range flags decide how the raw value maps to factors: table values are looked up
    ''' per axis, shift values give 2 to the power of the value, and otherwise the value is used
    ''' directly.
    ''' </summary>
    Private Sub GetBinningValues(ByRef XBin As Integer, ByRef YBin As Integer, Optional ByVal bPreview As Boolean = True)

        XBin = 1
        YBin = 1

        If m_CaptAttrs.IsSupported(mcCaptAttrIDs.mcCaptAttrCameraBinning) <> 1 Then
            Exit Sub
        End If

        Dim Binning As McCaptDevAttribute
        Try
            Binning = m_CaptAttrs(m_BinningAttrID)
        Catch ex As Exception
            Exit Sub
        End Try

        ' In preview mode, an attribute without a preview value leaves both factors at 1.
        If Not Binning.SupportPvw Then If bPreview Then Exit Sub

        Dim uFlags As mcCaptAttRangeFlags = IIf(bPreview, Binning.PvwFlags, Binning.Flags)
        Dim tableVal As Object = Nothing
        Dim bTableValues As Boolean = False
        Dim bitShiftValue As Integer = 0
        Dim bCalculateBinning As Boolean
        Dim vCaptBinning As Object

        ' Table values take precedence over shift values when both flags are set.
        If uFlags And mcCaptAttRangeFlags.mcCaptAttrRangeTableValues Then
            bTableValues = True
            tableVal = IIf(bPreview, Binning.PvwTableValue, Binning.TableValue)
        ElseIf uFlags And mcCaptAttRangeFlags.mcCaptAttrRangeBitShiftValues Then
            ' Shift values are powers of 2: a raw value of 2 gives a factor of 2 ^ 2 = 4.
            bitShiftValue = 2
        End If

        vCaptBinning = IIf(bPreview, Binning.PvwValue, Binning.Value)

        ' If BinningXY = 1 camera supports incrementing X, Y values
        bCalculateBinning = False
        ' With bit 1 of the flags set, both factors come from the first element of the value, so X
        ' and Y always match.
        If (1 And uFlags) Then bCalculateBinning = True

        If bCalculateBinning Then

            If bTableValues Then
                ' The table is indexed by axis first (0 for X, 1 for Y), then by the raw value.
                XBin = tableVal(0, vCaptBinning(0))
                YBin = tableVal(1, vCaptBinning(0))
            Else

                If bitShiftValue Then
                    XBin = bitShiftValue ^ vCaptBinning(0)
                    YBin = bitShiftValue ^ vCaptBinning(0)
                Else
                    XBin = vCaptBinning(0)
                    YBin = vCaptBinning(0)
                End If

            End If
            Exit Sub
        End If

        ' Camera Supports XBin, YBin values which are not incremented
        If bTableValues Then

            ' Without that bit each axis uses its own element: shift values (1, 2) give XBin 2 and
            ' YBin 4.
            XBin = tableVal(0, vCaptBinning(0))
            YBin = tableVal(1, vCaptBinning(1))
        ElseIf bitShiftValue Then

            XBin = bitShiftValue ^ vCaptBinning(0)
            YBin = bitShiftValue ^ vCaptBinning(1)
        Else
            XBin = vCaptBinning(0)
            YBin = vCaptBinning(1)
        End If

    End Sub

    ''' <summary>
    ''' Returns the text after the first " - " in the key, so "A - B - C" yields "B - C"; a key
    ''' without the separator yields Nothing.
    ''' </summary>
    Private Function GetCameraName(ByVal sControlKey As String) As String

        Dim sCameraName As String = Nothing
        If sControlKey.Contains(" - ") Then
            sCameraName = sControlKey.Substring(sControlKey.IndexOf(" - ") + 3)
        End If
        Return sCameraName

    End Function
End Class
