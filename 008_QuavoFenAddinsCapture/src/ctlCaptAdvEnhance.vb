' Builds a capture panel of slider groups for up to seven image-enhancement attributes of one
' capture device: gain, offset, gamma, brightness, contrast, saturation and hue. Init checks that
' the device supports at least one of them, stores the application, capture and device objects,
' and then calls InitControls. InitControls reads the panel's mode (0 acquire, 1 preview, 2
' locked) from the add-in controls, updates the three mode check boxes, and rebuilds and stacks a
' slider group for each supported attribute. The check-box handler writes a new mode back, sets
' the attribute locks through LockControls, and rebuilds the panel. The reset button returns each
' attribute to its default.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
<Global.System.CLSCompliant(False), Global.System.Runtime.InteropServices.Guid("A84162A2-8583-4B20-B362-94184CC40F1D")> _
Partial Public Class ctlCaptAdvEnhance : Inherits CaptureSubPanel

#Region " Declarations "

    Private m_App As McApplication
    Private m_Capture As McCapture
    Private WithEvents m_CaptDevice As McCaptDevice
    ''' <summary>
    ''' Attribute collection of m_CaptDevice, cached in Init. Every support test, lock change, name
    ''' lookup and reset in this class goes through it.
    ''' </summary>
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Preview flag passed to each slider group's Initialize. InitControls sets it from the mode
    ''' just before the groups are built, so that value is the one the groups receive.
    ''' </summary>
    Private m_bPreview As Boolean
    ''' <summary>
    ''' Attribute IDs for the seven enhancement settings, fixed in Init. LockControls, ResetAttr and
    ''' the slider groups all address an attribute only through these fields.
    ''' </summary>
    Private m_GainAttrID As mcCaptAttrIDs
    Private m_OffsetAttrID As mcCaptAttrIDs
    Private m_GammaAttrID As mcCaptAttrIDs
    Private m_BrightAttrID As mcCaptAttrIDs
    Private m_ContAttrID As mcCaptAttrIDs
    Private m_SatAttrID As mcCaptAttrIDs
    Private m_HueAttrID As mcCaptAttrIDs
    Private m_CaptControls As McAddInCaptureControls
    ''' <summary>
    ''' Reentrancy guard. While it is True, the CheckedChanged handler returns at once, so setting
    ''' the check boxes from code does not start another mode change.
    ''' </summary>
    Private m_bIgnoreControls As Boolean = False
#End Region

#Region " Constructor "

    ''' <summary>
    ''' Only builds the designer layout. The panel does not work until Init succeeds, because every
    ''' other method uses fields that Init sets.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region " Initialization "

    ''' <summary>
    ''' Returns False and stores nothing if the device is Nothing or supports none of the seven
    ''' attributes. The caller can then drop the panel. On True, all fields are set and the controls
    ''' have been built.
    ''' </summary>
    Public Overloads Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, _
                                    ByVal mcCaptDevice As McCaptDevice, _
                                    ByVal bPreview As Boolean) As Boolean
        'Simulate the test "IsUsed"
        Dim bOK As Boolean
        ' Holds the mode read from AcquirePreviewLock. The value is only used here to seed
        ' m_bPreview, and InitControls overwrites that from the integer mode anyway.
        Dim bPrevLock As Boolean
        If mcCaptDevice Is Nothing Then Return False
        ' OrElse stops at the first supported attribute. For example, a device that supports only
        ' hue runs all seven IsSupported calls, and bOK is True only because the last one matches.
        bOK = (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.cmDefInputGain) = IsSupportedEnum.mcIsSupportedTrue) OrElse _
                    (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.cmInputGammaRed) = IsSupportedEnum.mcIsSupportedTrue) OrElse _
                    (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.cmDefInputOffset) = IsSupportedEnum.mcIsSupportedTrue) OrElse _
                    (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrBrightness) = IsSupportedEnum.mcIsSupportedTrue) OrElse _
                    (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrContrast) = IsSupportedEnum.mcIsSupportedTrue) OrElse _
                    (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrSaturation) = IsSupportedEnum.mcIsSupportedTrue) OrElse _
                    (mcCaptDevice.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrHue) = IsSupportedEnum.mcIsSupportedTrue)
        If Not bOK Then Return False

        m_App = mcApplication
        ' The capture object is fetched once here and passed unchanged to every slider group that
        ' InitControls creates.
        m_Capture = m_App.Capture()
        m_CaptControls = mcCaptureAddIn
        m_CaptDevice = mcCaptDevice
        m_CaptAttrs = m_CaptDevice.Attributes
        m_bPreview = bPreview
        m_GainAttrID = mcCaptAttrIDs.cmDefInputGain
        m_OffsetAttrID = mcCaptAttrIDs.cmDefInputOffset
        m_GammaAttrID = mcCaptAttrIDs.cmInputGammaRed
        m_BrightAttrID = mcCaptAttrIDs.mcCaptAttrBrightness
        m_ContAttrID = mcCaptAttrIDs.mcCaptAttrContrast
        m_SatAttrID = mcCaptAttrIDs.mcCaptAttrSaturation
        m_HueAttrID = mcCaptAttrIDs.mcCaptAttrHue

        ' Init and Refresh both use the same key, "CaptEnhancePanel", so this panel's mode is read
        ' and written under a single entry of the add-in controls.
        bPrevLock = m_CaptControls.AcquirePreviewLock("CaptEnhancePanel")
        m_bPreview = IIf(bPrevLock = 1, True, False)
        ' Builds the sliders only after all the attribute IDs and the device are stored, because
        ' InitControls reads every one of them.
        InitControls()

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Re-reads the stored mode and rebuilds every slider group before the base refresh. It needs a
    ''' successful Init first, otherwise m_CaptControls is Nothing.
    ''' </summary>
    Public Overrides Sub Refresh()
        Dim bPrevLock As Boolean
        bPrevLock = m_CaptControls.AcquirePreviewLock("CaptEnhancePanel")
        m_bPreview = IIf(bPrevLock = 1, True, False)
        InitControls()
        MyBase.Refresh()
    End Sub

#Region " Init Controls "

    ''' <summary>
    ''' Sets the mode check boxes, the lock button text and the group box title from the stored
    ''' mode. It then recreates each supported slider group and stacks them top-down, and finally
    ''' sizes the panel to hold them plus the lock button row. Layout is suspended for the whole
    ''' rebuild.
    ''' </summary>
    Private Sub InitControls()
        ' Running top edge for the next slider group. It grows only by the height of the groups
        ' that were actually added, so unsupported or failed attributes leave no gap.
        Dim iYPos As Integer = 0
        Dim iPrevLock As Integer
        Me.SuspendLayout()
        ' The check boxes are set below while the guard is raised, so their CheckedChanged events
        ' return early and do not write the mode back.
        m_bIgnoreControls = True
        iPrevLock = m_CaptControls.AcquirePreviewLock("CaptEnhancePanel")
        ' Any value other than 0, 1 or 2 matches no case. The check boxes, button text and
        ' m_bPreview then keep their previous state.
        Select Case iPrevLock
            Case 0  'Acquire
                btnLocked.Text = My.Resources.sCapture
                chkAcquire.Checked = True
                chkPreview.Checked = False
                chkLocked.Checked = False
                m_bPreview = False
                ' Reaches the enclosing McCapturePanel two parents up to retitle its group box.
                ' This requires the panel to sit exactly two levels below a McCapturePanel:
                ' DirectCast throws if the chain has a different type, and a missing parent fails
                ' with Nothing.
                DirectCast(DirectCast(DirectCast(Me.Parent, Control).Parent, Control), McCapturePanel).bxAdvEnhance.Text = My.Resources.cCaptAdvEnhancePanelAcquireTitle
            Case 1  'Preview
                btnLocked.Text = My.Resources.sPreview
                chkAcquire.Checked = False
                chkPreview.Checked = True
                chkLocked.Checked = False
                m_bPreview = True
                DirectCast(DirectCast(DirectCast(Me.Parent, Control).Parent, Control), McCapturePanel).bxAdvEnhance.Text = My.Resources.cCaptAdvEnhancePanelPreviewTitle
            ' Locked mode shares the acquire title but has its own button text. m_bPreview stays
            ' False, as in acquire mode.
            Case 2  'Locked
                btnLocked.Text = My.Resources.sLocked
                chkAcquire.Checked = False
                chkPreview.Checked = False
                chkLocked.Checked = True
                m_bPreview = False
                DirectCast(DirectCast(DirectCast(Me.Parent, Control).Parent, Control), McCapturePanel).bxAdvEnhance.Text = My.Resources.cCaptAdvEnhancePanelAcquireTitle
        End Select
        m_bIgnoreControls = False

        'Gain
        If m_CaptAttrs.IsSupported(m_GainAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' An existing group is removed from Controls and terminated before a new one is made,
            ' so repeated calls from Refresh or a mode change do not stack duplicate gains.
            If Not (GainControl Is Nothing) Then
                Me.Controls.Remove(GainControl)
                GainControl.Terminate()
                GainControl = Nothing
            End If
            GainControl = New ctlCaptSliderGroup
            ' Gain, offset and gamma are built with "Double" and True for the two type-related
            ' arguments. Brightness, contrast, saturation and hue use "Integer" and False.
            If GainControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_GainAttrID, _
                                        m_bPreview, "Double", -1, _
                                        My.Resources.fade_in_16, True, False) = True Then
                Me.Controls.Add(GainControl)
                GainControl.Width = Me.Width
                ' Each group starts at the current iYPos. For example, if Gain is 45 high and
                ' Offset is not supported, Gamma is placed at y 45 and iYPos becomes 90.
                GainControl.Location = New Point(0, iYPos)
                GainControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                ' The slider caption comes from the device attribute's own Name and not from a
                ' resource, so it follows whatever label the device reports.
                GainControl.sldControl.Text = m_CaptAttrs.Item(m_GainAttrID).Name
                iYPos += GainControl.Height
                ' The same tooltip goes on both the slider and its numeric box, so hovering either
                ' part shows the same help.
                SetSuperToolTip(GainControl.sldControl, My.Resources.SuperToolTips.sGain, My.Resources.fade_in_32, My.Resources.SuperToolTips.sGainInfo, Nothing)
                SetSuperToolTip(GainControl.nudControl, My.Resources.SuperToolTips.sGain, My.Resources.fade_in_32, My.Resources.SuperToolTips.sGainInfo, Nothing)
            Else
                GainControl = Nothing
            End If
        End If
        'Offset
        If m_CaptAttrs.IsSupported(m_OffsetAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' Same teardown-and-rebuild sequence as gain, for the offset attribute.
            If Not (OffsetControl Is Nothing) Then
                Me.Controls.Remove(OffsetControl)
                OffsetControl.Terminate()
                OffsetControl = Nothing
            End If
            OffsetControl = New ctlCaptSliderGroup
            If OffsetControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_OffsetAttrID, _
                                        m_bPreview, "Double", -1, _
                                        My.Resources.stereo_16, True, False) = True Then
                Me.Controls.Add(OffsetControl)
                OffsetControl.Width = Me.Width
                OffsetControl.Location = New Point(0, iYPos)
                OffsetControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                OffsetControl.sldControl.Text = m_CaptAttrs.Item(m_OffsetAttrID).Name
                iYPos += OffsetControl.Height
                SetSuperToolTip(OffsetControl.sldControl, My.Resources.SuperToolTips.sOffset, My.Resources.stereo_32, My.Resources.SuperToolTips.sOffsetInfo, Nothing)
                SetSuperToolTip(OffsetControl.nudControl, My.Resources.SuperToolTips.sOffset, My.Resources.stereo_32, My.Resources.SuperToolTips.sOffsetInfo, Nothing)
            Else
                OffsetControl = Nothing
            End If
        End If

        'Gamma
        If m_CaptAttrs.IsSupported(m_GammaAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' Same sequence for gamma. The red gamma attribute ID set in Init stands for the gamma
            ' slider here.
            If Not (GammaControl Is Nothing) Then
                Me.Controls.Remove(GammaControl)
                GammaControl.Terminate()
                GammaControl = Nothing
            End If
            GammaControl = New ctlCaptSliderGroup
            If GammaControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_GammaAttrID, _
                                        m_bPreview, "Double", -1, _
                                        My.Resources.Gamma_16, True, False) = True Then
                Me.Controls.Add(GammaControl)
                GammaControl.Width = Me.Width
                GammaControl.Location = New Point(0, iYPos)
                GammaControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                GammaControl.sldControl.Text = m_CaptAttrs.Item(m_GammaAttrID).Name
                iYPos += GammaControl.Height
                SetSuperToolTip(GammaControl.sldControl, My.Resources.SuperToolTips.sGamma, My.Resources.Gamma_32, My.Resources.SuperToolTips.sGammaInfo, Nothing)
                SetSuperToolTip(GammaControl.nudControl, My.Resources.SuperToolTips.sGamma, My.Resources.Gamma_32, My.Resources.SuperToolTips.sGammaInfo, Nothing)
            Else
                GammaControl = Nothing
            End If
        End If

        'Brightness
        If m_CaptAttrs.IsSupported(m_BrightAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' Brightness is the first of the four groups built in integer mode.
            If Not (BrightControl Is Nothing) Then
                Me.Controls.Remove(BrightControl)
                BrightControl.Terminate()
                BrightControl = Nothing
            End If
            BrightControl = New ctlCaptSliderGroup
            If BrightControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_BrightAttrID, _
                                        m_bPreview, "Integer", -1, _
                                        My.Resources.bright_16, False, False) = True Then
                Me.Controls.Add(BrightControl)
                BrightControl.Width = Me.Width
                BrightControl.Location = New Point(0, iYPos)
                BrightControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                BrightControl.sldControl.Text = m_CaptAttrs.Item(m_BrightAttrID).Name
                iYPos += BrightControl.Height
                SetSuperToolTip(BrightControl.sldControl, My.Resources.SuperToolTips.sBright, My.Resources.bright_32, My.Resources.SuperToolTips.sBrightInfo, Nothing)
                SetSuperToolTip(BrightControl.nudControl, My.Resources.SuperToolTips.sBright, My.Resources.bright_32, My.Resources.SuperToolTips.sBrightInfo, Nothing)
            Else
                BrightControl = Nothing
            End If
        End If

        'Contrast
        If m_CaptAttrs.IsSupported(m_ContAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' Same sequence for contrast, in integer mode.
            If Not (ContControl Is Nothing) Then
                Me.Controls.Remove(ContControl)
                ContControl.Terminate()
                ContControl = Nothing
            End If
            ContControl = New ctlCaptSliderGroup
            If ContControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_ContAttrID, _
                                        m_bPreview, "Integer", -1, _
                                        My.Resources.contrast_16, False, False) = True Then
                Me.Controls.Add(ContControl)
                ContControl.Width = Me.Width
                ContControl.Location = New Point(0, iYPos)
                ContControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                ContControl.sldControl.Text = m_CaptAttrs.Item(m_ContAttrID).Name
                iYPos += ContControl.Height
                SetSuperToolTip(ContControl.sldControl, My.Resources.SuperToolTips.sContrast, My.Resources.contrast_32, My.Resources.SuperToolTips.sContrastInfo, Nothing)
                SetSuperToolTip(ContControl.nudControl, My.Resources.SuperToolTips.sContrast, My.Resources.contrast_32, My.Resources.SuperToolTips.sContrastInfo, Nothing)
            Else
                ContControl = Nothing
            End If
        End If

        'Saturation
        If m_CaptAttrs.IsSupported(m_SatAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' Same sequence for saturation, in integer mode.
            If Not (SatControl Is Nothing) Then
                Me.Controls.Remove(SatControl)
                SatControl.Terminate()
                SatControl = Nothing
            End If
            SatControl = New ctlCaptSliderGroup
            If SatControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_SatAttrID, _
                                        m_bPreview, "Integer", -1, _
                                        My.Resources.Saturation_16, False, False) = True Then
                Me.Controls.Add(SatControl)
                SatControl.Width = Me.Width
                SatControl.Location = New Point(0, iYPos)
                SatControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                SatControl.sldControl.Text = m_CaptAttrs.Item(m_SatAttrID).Name
                iYPos += SatControl.Height
                SetSuperToolTip(SatControl.sldControl, My.Resources.SuperToolTips.sSaturation, My.Resources.Saturation_32, My.Resources.SuperToolTips.sSaturationInfo, Nothing)
                SetSuperToolTip(SatControl.nudControl, My.Resources.SuperToolTips.sSaturation, My.Resources.Saturation_32, My.Resources.SuperToolTips.sSaturationInfo, Nothing)
            Else
                SatControl = Nothing
            End If
        End If

        'Hue
        If m_CaptAttrs.IsSupported(m_HueAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            ' Same sequence for hue, the last group in the stack.
            If Not (HueControl Is Nothing) Then
                Me.Controls.Remove(HueControl)
                HueControl.Terminate()
                HueControl = Nothing
            End If
            HueControl = New ctlCaptSliderGroup
            If HueControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, _
                                        m_CaptAttrs, m_HueAttrID, _
                                        m_bPreview, "Integer", -1, _
                                        My.Resources.Hue_16, False, False) = True Then
                Me.Controls.Add(HueControl)
                HueControl.Width = Me.Width
                HueControl.Location = New Point(0, iYPos)
                HueControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                HueControl.sldControl.Text = m_CaptAttrs.Item(m_HueAttrID).Name
                iYPos += HueControl.Height
                SetSuperToolTip(HueControl.sldControl, My.Resources.SuperToolTips.sHue, My.Resources.Hue_32, My.Resources.SuperToolTips.sHueInfo, Nothing)
                SetSuperToolTip(HueControl.nudControl, My.Resources.SuperToolTips.sHue, My.Resources.Hue_32, My.Resources.SuperToolTips.sHueInfo, Nothing)
            Else
                HueControl = Nothing
            End If
        End If
        ' The final height leaves room for the lock button row below the sliders. For example,
        ' three groups of 45 (iYPos 135), button margins of 3 and 3 and a button height of 23 give
        ' 135 + 3 + 23 + 3 + 5 = 169.
        Me.Height = iYPos + btnLocked.Margin.Top + btnLocked.Height + btnLocked.Margin.Bottom + 5
        Me.ResumeLayout()

        ' The tooltips for the reset and lock buttons are set again on every rebuild and have no
        ' images.
        SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
        SetSuperToolTip(btnLocked, My.Resources.SuperToolTips.sLocked, Nothing, My.Resources.SuperToolTips.sLockedInfo, Nothing)
    End Sub

#End Region

#Region " Internal Methods "

    ''' <summary>
    ''' Sets the Lock flag on each supported attribute that has SupportPvw. Attributes without
    ''' preview support are left untouched. The default False locks them; passing True unlocks them.
    ''' Acquire and preview modes call it with True and locked mode with False.
    ''' </summary>
    Private Sub LockControls(Optional ByVal bUnlock As Boolean = False)
        If m_CaptAttrs.IsSupported(m_GainAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_GainAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_GainAttrID).Lock = Not bUnlock
            End If
        End If
        If m_CaptAttrs.IsSupported(m_OffsetAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_OffsetAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_OffsetAttrID).Lock = Not bUnlock
            End If
        End If
        If m_CaptAttrs.IsSupported(m_GammaAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_GammaAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_GammaAttrID).Lock = Not bUnlock
            End If
        End If
        If m_CaptAttrs.IsSupported(m_BrightAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_BrightAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_BrightAttrID).Lock = Not bUnlock
            End If
        End If
        If m_CaptAttrs.IsSupported(m_ContAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_ContAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_ContAttrID).Lock = Not bUnlock
            End If
        End If
        If m_CaptAttrs.IsSupported(m_SatAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_SatAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_SatAttrID).Lock = Not bUnlock
            End If
        End If
        If m_CaptAttrs.IsSupported(m_HueAttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            If m_CaptAttrs.Item(m_HueAttrID).SupportPvw = True Then
                m_CaptAttrs.Item(m_HueAttrID).Lock = Not bUnlock
            End If
        End If
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' One handler serves all three mode check boxes. Only a box becoming checked changes the mode.
    ''' Unchecking a box matches no branch and leaves the stored mode as it was.
    ''' </summary>
    Private Sub chkLocked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                    chkAcquire.CheckedChanged, _
                    chkPreview.CheckedChanged, _
                    chkLocked.CheckedChanged
        If m_bIgnoreControls Then Exit Sub
        ' Raised before the other two boxes are cleared, so their CheckedChanged events return at
        ' once instead of running this handler again.
        m_bIgnoreControls = True
        If sender Is chkAcquire AndAlso chkAcquire.Checked Then
            chkPreview.Checked = False
            chkLocked.Checked = False
            ' Writes the new mode under the same key InitControls reads back. The write must come
            ' before InitControls, which rebuilds the panel from the stored value.
            m_CaptControls.AcquirePreviewLock("CaptEnhancePanel") = 0
            btnLocked.Text = My.Resources.sCapture
            m_bPreview = False
            ' In acquire mode the attributes are unlocked before the sliders are rebuilt.
            LockControls(True)
            InitControls()
        ElseIf sender Is chkPreview AndAlso chkPreview.Checked Then
            chkAcquire.Checked = False
            chkLocked.Checked = False
            m_CaptControls.AcquirePreviewLock("CaptEnhancePanel") = 1
            btnLocked.Text = My.Resources.sPreview
            m_bPreview = True
            ' Preview mode also unlocks the attributes, and m_bPreview is True for the rebuilt
            ' groups.
            LockControls(True)
            InitControls()
        ElseIf sender Is chkLocked AndAlso chkLocked.Checked Then
            chkAcquire.Checked = False
            chkPreview.Checked = False
            m_CaptControls.AcquirePreviewLock("CaptEnhancePanel") = 2
            btnLocked.Text = My.Resources.sLocked
            m_bPreview = False
            ' Locked mode is the only one that sets Lock on attributes that support preview.
            LockControls(False)
            InitControls()
        End If
        ' InitControls has already lowered the guard after setting the boxes. This line keeps it
        ' lowered on the path where no branch matched.
        m_bIgnoreControls = False
    End Sub

    ''' <summary>
    ''' Returns the text after the first " - " in the key, or Nothing when the key has no separator.
    ''' For example, "Gain - Cam1" has the separator at index 4, so Substring(7) gives "Cam1".
    ''' </summary>
    Private Function GetCameraName(ByVal sControlKey As String) As String
        'The camera name is formatted as follows: Control Name - Camera Name
        Dim sFriendlyName As String
        sFriendlyName = Nothing
        If sControlKey.Contains(" - ") Then
            sFriendlyName = sControlKey.Substring(sControlKey.IndexOf(" - ") + 3)
        End If
        Return sFriendlyName
    End Function

    ''' <summary>
    ''' Resets all seven attributes in a fixed order. Each call checks support on its own, so
    ''' attributes the device lacks are skipped.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetAttr(m_GainAttrID)
        ResetAttr(m_OffsetAttrID)
        ResetAttr(m_GammaAttrID)
        ResetAttr(m_BrightAttrID)
        ResetAttr(m_ContAttrID)
        ResetAttr(m_SatAttrID)
        ResetAttr(m_HueAttrID)
    End Sub

    ''' <summary>
    ''' Skips negative IDs and unsupported attributes. For a supported attribute, the preview value
    ''' is restored first when preview is supported, then the main value is restored to its default.
    ''' </summary>
    Private Sub ResetAttr(ByVal AttrID As mcCaptAttrIDs)
        If AttrID < 0 Then Exit Sub

        If m_CaptAttrs.IsSupported(AttrID) = IsSupportedEnum.mcIsSupportedTrue Then
            With m_CaptAttrs.Item(AttrID)
                If .SupportPvw Then
                    .PvwValue = .PvwDefault 'Preview only
                End If
                .Value = .Default
            End With
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Drops the references to the application, capture, device, attributes and slider groups when
    ''' the panel is disposed, so the panel no longer holds on to them.
    ''' </summary>
    Private Sub ctlCaptAdvEnhance_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_App = Nothing
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
        m_CaptControls = Nothing
        GainControl = Nothing
        GammaControl = Nothing
        OffsetControl = Nothing
        BrightControl = Nothing
        ContControl = Nothing
        SatControl = Nothing
        HueControl = Nothing
    End Sub

End Class
