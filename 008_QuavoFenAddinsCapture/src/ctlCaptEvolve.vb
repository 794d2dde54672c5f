' Builds a capture sub-panel of device-attribute controls: InitControls asks the capture device's
' attribute set which named attributes it supports, creates a combo box, check box, slider group
' or button for each the first time, stacks them down the panel and loads their values from the
' device. User changes go back through shared handlers, which read the attribute ID from the
' control's Tag and write the attribute value. If that write throws, the handler restores the
' control from the device. Device attribute-change notifications flow the other way into the combo
' and check boxes. A shared flag, m_bIgnoreControlEvents, is raised whenever code sets control
' values, so those programmatic changes are not written back to the device.
Imports System.Runtime.InteropServices
Imports System.Resources
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Controls.Common.Vb
Imports DevComponents.DotNetBar.Controls

<Guid("9529AED4-1CE1-4CE0-A59B-5399A81E43CA")> _
Partial Public Class ctlCaptEvolve
    Inherits CaptureSubPanel

    ''' <summary>
    ''' Vertical gap in pixels added after each control while stacking. Half of it, by integer
    ''' division 3, is also added below the last control when the panel height is set.
    ''' </summary>
    Private Const UIControlPadding As Int32 = 6

    ''' <summary>
    ''' Context objects shared with the panel's slider groups through their Initialize call.
    ''' InitControls reads m_CaptAttrs directly, so it must be assigned before InitControls runs.
    ''' </summary>
    Private m_App As McApplication
    Private m_CaptControls As McAddInCaptureControls
    Private m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Tested at the top of CaptDevice_AttributeChanged; while True, device notifications are
    ''' ignored.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean
    ''' <summary>
    ''' Raised while code sets control values, so that the change handlers return at once instead of
    ''' writing those values back to the device.
    ''' </summary>
    Private m_bIgnoreControlEvents As Boolean

    ''' <summary>
    ''' Attribute IDs are captured when each control is first created. The combo, check box and
    ''' button IDs are also stored in the control's Tag, so one shared handler can tell which
    ''' attribute a sender belongs to. CaptDevice_AttributeChanged matches incoming attributes
    ''' against these IDs.
    ''' </summary>
    Private m_RingFunctionAttrID As mcCaptAttrIDs
    Private m_QuantViewAttrID As mcCaptAttrIDs
    Private m_ElectronsAttrID As mcCaptAttrIDs
    Private m_BiasAttrID As mcCaptAttrIDs
    Private m_LevelAttrID As mcCaptAttrIDs
    Private m_BlackLockAttrID As mcCaptAttrIDs
    Private m_BlackClipAttrID As mcCaptAttrIDs
    Private m_TopLockAttrID As mcCaptAttrIDs
    Private m_WhiteClipAttrID As mcCaptAttrIDs
    Private m_DespeckleAttrID As mcCaptAttrIDs
    Private m_ThresholdAttrID As mcCaptAttrIDs
    Private m_ResetAttrID As mcCaptAttrIDs


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Creates missing controls and refreshes existing ones from the device, laying out supported
    ''' attributes top to bottom. Each control is built, positioned and given its handler only when
    ''' its field is Nothing. Later calls, from Refresh or after a reset, only reload values and
    ''' tooltips, so positions stay where the first call put them. Attaching handlers once also
    ''' keeps a second call from making an event fire the handler twice.
    ''' </summary>
    Public Sub InitControls()

        Dim TopPos As Int32
        Dim I, Min, Max As Int32
        Dim bNewControl As Boolean

        ' TopPos is the y coordinate for the next control. With a combo 21 high followed by a
        ' check box 23 high, it goes 3, then 3+21+6=30, then 30+23+6=59.
        TopPos = 3
        bNewControl = False

        SuspendLayout()
        ' Everything below sets SelectedIndex or Checked from device values. Without this flag,
        ' each of those assignments would fire a change handler and write the same value back to
        ' the device.
        m_bIgnoreControlEvents = True

        ' The combo is shown only when the attribute is supported and its Max is at least 1, so it
        ' always has more than one possible value.
        If m_CaptAttrs.IsSupported("Ring Function") = McTriState.mcTrue AndAlso _
             CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).Max >= 1 Then
            If RingFunctionControl Is Nothing Then
                RingFunctionLabel = New DevComponents.DotNetBar.LabelX()
                RingFunctionLabel.Size = New System.Drawing.Size(100, 21)
                RingFunctionLabel.Name = "RingFunctionLabel"

                RingFunctionControl = New DevComponents.DotNetBar.Controls.ComboBoxEx()
                RingFunctionControl.DisplayMember = "Text"
                RingFunctionControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
                RingFunctionControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                RingFunctionControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                RingFunctionControl.FormattingEnabled = True
                RingFunctionControl.Name = "RingFunctionControl"
                RingFunctionControl.Size = New System.Drawing.Size(188, 21)
                RingFunctionControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                m_RingFunctionAttrID = CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).AttrID
                RingFunctionControl.Tag = m_RingFunctionAttrID

                bNewControl = True
            Else
                bNewControl = False
            End If

            ' Items are rebuilt on every call because the range reported by the device may have
            ' changed since the last call.
            RingFunctionControl.Items.Clear()
            Min = CInt(CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).Min)
            Max = CInt(CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).Max)
            ' Each value from Min to Max gets one item, with the device's description text and the
            ' value in its Tag. Only values 0 to 3 have a case, so any other value in the range
            ' adds no item. With Min 0 and Max 2, three items are added with tags 0, 1 and 2.
            For I = Min To Max
                Select Case I
                    Case 0
                        RingFunctionComboItem0 = New DevComponents.Editors.ComboItem
                        RingFunctionComboItem0.Text = CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).TableDesc(I)
                        RingFunctionComboItem0.Tag = 0
                        RingFunctionControl.Items.Add(RingFunctionComboItem0)
                    Case 1
                        RingFunctionComboItem1 = New DevComponents.Editors.ComboItem
                        RingFunctionComboItem1.Text = CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).TableDesc(I)
                        RingFunctionComboItem1.Tag = 1
                        RingFunctionControl.Items.Add(RingFunctionComboItem1)
                    Case 2
                        RingFunctionComboItem2 = New DevComponents.Editors.ComboItem
                        RingFunctionComboItem2.Text = CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).TableDesc(I)
                        RingFunctionComboItem2.Tag = 2
                        RingFunctionControl.Items.Add(RingFunctionComboItem2)
                    Case 3
                        RingFunctionComboItem3 = New DevComponents.Editors.ComboItem
                        RingFunctionComboItem3.Text = CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).TableDesc(I)
                        RingFunctionComboItem3.Tag = 3
                        RingFunctionControl.Items.Add(RingFunctionComboItem3)
                End Select
            Next

            ' The control and label go into the panel, are positioned and get their handler only
            ' on first creation. Re-adding them on later calls would attach a duplicate handler.
            If bNewControl Then
                Me.Controls.Add(RingFunctionControl)
                Me.Controls.Add(RingFunctionLabel)

                RingFunctionControl.Location = New System.Drawing.Point(109, TopPos + 3)
                RingFunctionLabel.Location = New System.Drawing.Point(3, TopPos + 3)
                RingFunctionLabel.Text = "Ring Function"

                AddHandler RingFunctionControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
            End If

            ' The device value is used directly as the list position. With items for 0, 1 and 2, a
            ' value of 2 selects the third item.
            RingFunctionControl.SelectedIndex = CType(m_CaptAttrs.Item("Ring Function"), IMcCaptDevAttribute2).Value
            TopPos += (RingFunctionControl.Height + UIControlPadding)
            SetSuperToolTip(RingFunctionControl, My.Resources.SuperToolTips.sRingFunction, Nothing, My.Resources.SuperToolTips.sRingFunctionInfo, Nothing)

        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Quant View") = McTriState.mcTrue Then
            ' Check-box pattern, repeated for Bias, Black Lock, Top Lock and Despeckle: build
            ' once, then set Checked from the device value each call. Zero means unchecked and any
            ' other value means checked.
            If QuantViewControl Is Nothing Then
                QuantViewControl = New DevComponents.DotNetBar.Controls.CheckBoxX()
                QuantViewControl.Name = "QuantViewControl"
                QuantViewControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                QuantViewControl.Text = "Quant View"
                m_QuantViewAttrID = CType(m_CaptAttrs.Item("Quant View"), IMcCaptDevAttribute2).AttrID
                QuantViewControl.Tag = m_QuantViewAttrID
                Me.Controls.Add(QuantViewControl)
                QuantViewControl.Location = New System.Drawing.Point(3, TopPos)
                QuantViewControl.Size = New System.Drawing.Size(120, 23)
                QuantViewControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                AddHandler QuantViewControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If
            If CType(m_CaptAttrs.Item("Quant View"), IMcCaptDevAttribute2).Value = 0 Then
                QuantViewControl.Checked = False
            Else
                QuantViewControl.Checked = True
            End If
            TopPos += (QuantViewControl.Height + UIControlPadding)
            SetSuperToolTip(QuantViewControl, My.Resources.SuperToolTips.sQuantView, Nothing, My.Resources.SuperToolTips.sQuantViewInfo, Nothing)
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Electrons") = McTriState.mcTrue Then
            ' Slider-group pattern, repeated for Level, Black clip, White clip and Threshold. The
            ' group binds itself to the attribute through Initialize. If Initialize returns False,
            ' the field is reset to Nothing and the rest of the block is skipped, so the slider
            ' takes no vertical space and gets no tooltip. A later call then tries to create it
            ' again.
            If ElectronsControl Is Nothing Then
                ElectronsControl = New QuavoFen.Addins.Capture.ctlCaptSliderGroup()
                m_ElectronsAttrID = CType(m_CaptAttrs("Electrons"), IMcCaptDevAttribute2).AttrID
                If ElectronsControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_ElectronsAttrID, False, "Integer", -1, Nothing, False, False) = True Then
                    Me.Controls.Add(ElectronsControl)
                    ElectronsControl.Location = New System.Drawing.Point(3, TopPos)
                    ElectronsControl.sldControl.Text = "Electrons"
                Else
                    ElectronsControl = Nothing
                End If
            End If
            If Not (ElectronsControl Is Nothing) Then
                ' RefreshControl runs on every call, so an existing slider group reloads its state
                ' from the device even when nothing new is created.
                ElectronsControl.RefreshControl()
                TopPos += (ElectronsControl.Height + UIControlPadding)
                ' The same tooltip is set on both the slider and its numeric box inside the group.
                SetSuperToolTip(ElectronsControl.sldControl, My.Resources.SuperToolTips.sElectrons, Nothing, My.Resources.SuperToolTips.sElectronsInfo, Nothing)
                SetSuperToolTip(ElectronsControl.nudControl, My.Resources.SuperToolTips.sElectrons, Nothing, My.Resources.SuperToolTips.sElectronsInfo, Nothing)
            End If
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Bias") = McTriState.mcTrue Then
            If BiasControl Is Nothing Then
                BiasControl = New DevComponents.DotNetBar.Controls.CheckBoxX()
                BiasControl.Name = "BiasControl"
                BiasControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                BiasControl.Text = "Bias"
                m_BiasAttrID = CType(m_CaptAttrs.Item("Bias"), IMcCaptDevAttribute2).AttrID
                BiasControl.Tag = m_BiasAttrID
                Me.Controls.Add(BiasControl)
                BiasControl.Location = New System.Drawing.Point(3, TopPos)
                BiasControl.Size = New System.Drawing.Size(120, 23)
                BiasControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                AddHandler BiasControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If
            If CType(m_CaptAttrs.Item("Bias"), IMcCaptDevAttribute2).Value = 0 Then
                BiasControl.Checked = False
            Else
                BiasControl.Checked = True
            End If
            TopPos += (BiasControl.Height + UIControlPadding)
            SetSuperToolTip(BiasControl, My.Resources.SuperToolTips.sBias, Nothing, My.Resources.SuperToolTips.sBiasInfo, Nothing)
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Level") = McTriState.mcTrue Then
            If LevelControl Is Nothing Then
                LevelControl = New QuavoFen.Addins.Capture.ctlCaptSliderGroup()
                m_LevelAttrID = CType(m_CaptAttrs("Level"), IMcCaptDevAttribute2).AttrID
                If LevelControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_LevelAttrID, False, "Integer", -1, Nothing, False, False) = True Then
                    Me.Controls.Add(LevelControl)
                    LevelControl.Location = New System.Drawing.Point(3, TopPos)
                    LevelControl.sldControl.Text = "Level"
                Else
                    LevelControl = Nothing
                End If
            End If
            If Not (LevelControl Is Nothing) Then
                LevelControl.RefreshControl()
                TopPos += (LevelControl.Height + UIControlPadding)
                SetSuperToolTip(LevelControl.sldControl, My.Resources.SuperToolTips.sLevel, Nothing, My.Resources.SuperToolTips.sLevelInfo, Nothing)
                SetSuperToolTip(LevelControl.nudControl, My.Resources.SuperToolTips.sLevel, Nothing, My.Resources.SuperToolTips.sLevelInfo, Nothing)
            End If
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Black Lock") = McTriState.mcTrue Then
            If BlackLockControl Is Nothing Then
                BlackLockControl = New DevComponents.DotNetBar.Controls.CheckBoxX()
                BlackLockControl.Name = "BlackLockControl"
                BlackLockControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                BlackLockControl.Text = "Black-lock"
                m_BlackLockAttrID = CType(m_CaptAttrs.Item("Black Lock"), IMcCaptDevAttribute2).AttrID
                BlackLockControl.Tag = m_BlackLockAttrID
                Me.Controls.Add(BlackLockControl)
                BlackLockControl.Location = New System.Drawing.Point(3, TopPos)
                BlackLockControl.Size = New System.Drawing.Size(120, 23)
                BlackLockControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                AddHandler BlackLockControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If
            If CType(m_CaptAttrs.Item("Black Lock"), IMcCaptDevAttribute2).Value = 0 Then
                BlackLockControl.Checked = False
            Else
                BlackLockControl.Checked = True
            End If
            TopPos += (BlackLockControl.Height + UIControlPadding)
            SetSuperToolTip(BlackLockControl, My.Resources.SuperToolTips.sBlackLock, Nothing, My.Resources.SuperToolTips.sBlackLockInfo, Nothing)
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Black clip") = McTriState.mcTrue Then
            If BlackClipControl Is Nothing Then
                BlackClipControl = New QuavoFen.Addins.Capture.ctlCaptSliderGroup()
                m_BlackClipAttrID = CType(m_CaptAttrs("Black clip"), IMcCaptDevAttribute2).AttrID
                If BlackClipControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_BlackClipAttrID, False, "Integer", -1, Nothing, False, False) = True Then
                    Me.Controls.Add(BlackClipControl)
                    BlackClipControl.Location = New System.Drawing.Point(3, TopPos)
                    BlackClipControl.sldControl.Text = "Black Clip"
                Else
                    BlackClipControl = Nothing
                End If
            End If
            If Not (BlackClipControl Is Nothing) Then
                BlackClipControl.RefreshControl()
                TopPos += (BlackClipControl.Height + UIControlPadding)
                SetSuperToolTip(BlackClipControl.sldControl, My.Resources.SuperToolTips.sBlackClip, Nothing, My.Resources.SuperToolTips.sBlackClipInfo, Nothing)
                SetSuperToolTip(BlackClipControl.nudControl, My.Resources.SuperToolTips.sBlackClip, Nothing, My.Resources.SuperToolTips.sBlackClipInfo, Nothing)
            End If
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Top Lock") = McTriState.mcTrue Then
            If TopLockControl Is Nothing Then
                TopLockControl = New DevComponents.DotNetBar.Controls.CheckBoxX()
                TopLockControl.Name = "TopLockControl"
                TopLockControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                TopLockControl.Text = "Top-lock"
                m_TopLockAttrID = CType(m_CaptAttrs.Item("Top Lock"), IMcCaptDevAttribute2).AttrID
                TopLockControl.Tag = m_TopLockAttrID
                Me.Controls.Add(TopLockControl)
                TopLockControl.Location = New System.Drawing.Point(3, TopPos)
                TopLockControl.Size = New System.Drawing.Size(120, 23)
                TopLockControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                AddHandler TopLockControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If
            If CType(m_CaptAttrs.Item("Top Lock"), IMcCaptDevAttribute2).Value = 0 Then
                TopLockControl.Checked = False
            Else
                TopLockControl.Checked = True
            End If
            TopPos += (TopLockControl.Height + UIControlPadding)
            SetSuperToolTip(TopLockControl, My.Resources.SuperToolTips.sTopLock, Nothing, My.Resources.SuperToolTips.sTopLockInfo, Nothing)
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("White clip") = McTriState.mcTrue Then
            If WhiteClipControl Is Nothing Then
                WhiteClipControl = New QuavoFen.Addins.Capture.ctlCaptSliderGroup()
                m_WhiteClipAttrID = CType(m_CaptAttrs("White clip"), IMcCaptDevAttribute2).AttrID
                If WhiteClipControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_WhiteClipAttrID, False, "Integer", -1, Nothing, False, False) = True Then
                    Me.Controls.Add(WhiteClipControl)
                    WhiteClipControl.Location = New System.Drawing.Point(3, TopPos)
                    WhiteClipControl.sldControl.Text = "White Clip"
                Else
                    WhiteClipControl = Nothing
                End If
            End If
            If Not (WhiteClipControl Is Nothing) Then
                WhiteClipControl.RefreshControl()
                TopPos += (WhiteClipControl.Height + UIControlPadding)
                SetSuperToolTip(WhiteClipControl.sldControl, My.Resources.SuperToolTips.sWhiteClip, Nothing, My.Resources.SuperToolTips.sWhiteClipInfo, Nothing)
                SetSuperToolTip(WhiteClipControl.nudControl, My.Resources.SuperToolTips.sWhiteClip, Nothing, My.Resources.SuperToolTips.sWhiteClipInfo, Nothing)
            End If
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Despeckle") = McTriState.mcTrue Then
            If DespeckleControl Is Nothing Then
                DespeckleControl = New DevComponents.DotNetBar.Controls.CheckBoxX()
                DespeckleControl.Name = "DespeckleControl"
                DespeckleControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                DespeckleControl.Text = "Despeckle"
                m_DespeckleAttrID = CType(m_CaptAttrs.Item("Despeckle"), IMcCaptDevAttribute2).AttrID
                DespeckleControl.Tag = m_DespeckleAttrID
                Me.Controls.Add(DespeckleControl)
                DespeckleControl.Location = New System.Drawing.Point(3, TopPos)
                DespeckleControl.Size = New System.Drawing.Size(120, 23)
                DespeckleControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                AddHandler DespeckleControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If
            If CType(m_CaptAttrs.Item("Despeckle"), IMcCaptDevAttribute2).Value = 0 Then
                DespeckleControl.Checked = False
            Else
                DespeckleControl.Checked = True
            End If
            TopPos += (DespeckleControl.Height + UIControlPadding)
            SetSuperToolTip(DespeckleControl, My.Resources.SuperToolTips.sDespeckle, Nothing, My.Resources.SuperToolTips.sDespeckleInfo, Nothing)
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Threshold") = McTriState.mcTrue Then
            If ThresholdControl Is Nothing Then
                ThresholdControl = New QuavoFen.Addins.Capture.ctlCaptSliderGroup()
                m_ThresholdAttrID = CType(m_CaptAttrs("Threshold"), IMcCaptDevAttribute2).AttrID
                If ThresholdControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_ThresholdAttrID, False, "Integer", -1, Nothing, False, False) = True Then
                    Me.Controls.Add(ThresholdControl)
                    ThresholdControl.Location = New System.Drawing.Point(3, TopPos)
                    ThresholdControl.sldControl.Text = "Threshold"
                Else
                    ThresholdControl = Nothing
                End If
            End If
            If Not (ThresholdControl Is Nothing) Then
                ThresholdControl.RefreshControl()
                TopPos += (ThresholdControl.Height + UIControlPadding)
                SetSuperToolTip(ThresholdControl.sldControl, My.Resources.SuperToolTips.sThreshold, Nothing, My.Resources.SuperToolTips.sThresholdInfo, Nothing)
                SetSuperToolTip(ThresholdControl.nudControl, My.Resources.SuperToolTips.sThreshold, Nothing, My.Resources.SuperToolTips.sThresholdInfo, Nothing)
            End If
        End If

        '------------------------------------------------

        If m_CaptAttrs.IsSupported("Reset Evolve") <> 0 Then
            If ResetControl Is Nothing Then
                ResetControl = New DevComponents.DotNetBar.ButtonX()
                m_ResetAttrID = CType(m_CaptAttrs.Item("Reset Evolve"), IMcCaptDevAttribute2).AttrID
                ResetControl.Name = "ResetControl"
                ResetControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                ResetControl.Text = "Reset"
                ResetControl.Tag = m_ResetAttrID
                Me.Controls.Add(ResetControl)
                ' The button is placed at x 50 instead of 3 and is moved only when it is first
                ' created. Its height still advances TopPos like the other controls.
                ResetControl.Location = New System.Drawing.Point(50, TopPos)
                ResetControl.Size = New System.Drawing.Size(120, 23)
                ResetControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                AddHandler ResetControl.Click, AddressOf ButtonXControl_Click
            End If
            TopPos += (ResetControl.Height + UIControlPadding)
            SetSuperToolTip(ResetControl, My.Resources.SuperToolTips.sResetEvolve, Nothing, My.Resources.SuperToolTips.sResetEvolveInfo, Nothing)
        End If

        '------------------------------------------------

        CType(Parent.Parent, McCapturePanel).bxEvolve.Text = My.Resources.cCaptEvolvePanelTitle
        ' Height fits the stack. For example, TopPos 59 gives 59 + 6\2 = 62. Width is kept as it
        ' is.
        Me.Size = New System.Drawing.Size(Width, TopPos + UIControlPadding \ 2)

        m_bIgnoreControlEvents = False
        ' The flag is cleared before layout resumes, so later user edits reach the handlers again.
        ResumeLayout()

    End Sub
    ''' <summary>
    ''' Writes the selected list position as the attribute value, using the attribute ID stored in
    ''' the combo's Tag.
    ''' </summary>
    Private Sub ComboBoxExControl_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_bIgnoreControlEvents = True Then Exit Sub

        Dim AttrItem As DevComponents.DotNetBar.Controls.ComboBoxEx
        Dim AttrID As mcCaptAttrIDs
        Dim NewValue As Int32

        AttrItem = CType(sender, DevComponents.DotNetBar.Controls.ComboBoxEx)
        AttrID = CType(AttrItem.Tag, mcCaptAttrIDs)
        NewValue = AttrItem.SelectedIndex
        Try
            ' Exceptions from the device write are caught, and the control is set back to the
            ' value the device holds.
            CType(m_CaptAttrs.Item(AttrID), IMcCaptDevAttribute2).Value = NewValue
        Catch ex As System.Exception
            ' The flag is raised around the restore so that resetting SelectedIndex does not
            ' re-enter this handler and try the write again.
            m_bIgnoreControlEvents = True
            AttrItem.SelectedIndex = CType(m_CaptAttrs.Item(AttrID), IMcCaptDevAttribute2).Value
            m_bIgnoreControlEvents = False
        End Try

    End Sub

    ''' <summary>
    ''' Maps the check state to 1 or 0 and writes it to the attribute whose ID is in the sender's
    ''' Tag.
    ''' </summary>
    Private Sub CheckBoxXControl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_bIgnoreControlEvents = True Then Exit Sub

        Dim AttrItem As DevComponents.DotNetBar.Controls.CheckBoxX
        Dim AttrID As mcCaptAttrIDs
        Dim NewValue As Int32

        AttrItem = CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX)
        AttrID = CType(AttrItem.Tag, mcCaptAttrIDs)
        If AttrItem.Checked = True Then
            NewValue = 1
        Else
            NewValue = 0
        End If
        Try
            CType(m_CaptAttrs.Item(AttrID), IMcCaptDevAttribute2).Value = NewValue
        Catch ex As System.Exception
            ' On a failed write, the box is reset to the device's current value (non-zero means
            ' checked). The flag keeps that reset from firing this handler again.
            m_bIgnoreControlEvents = True
            AttrItem.Checked = (CType(m_CaptAttrs.Item(AttrID), IMcCaptDevAttribute2).Value <> 0)
            m_bIgnoreControlEvents = False
        End Try

    End Sub

    ''' <summary>
    ''' Writes 1 to the attribute in the button's Tag. Any exception from that write is swallowed,
    ''' so the steps below run whether or not the write worked.
    ''' </summary>
    Private Sub ButtonXControl_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_bIgnoreControlEvents = True Then Exit Sub

        Dim AttrItem As DevComponents.DotNetBar.ButtonX
        Dim AttrID As mcCaptAttrIDs

        AttrItem = CType(sender, DevComponents.DotNetBar.ButtonX)
        AttrID = CType(AttrItem.Tag, mcCaptAttrIDs)
        Try
            CType(m_CaptAttrs.Item(AttrID), IMcCaptDevAttribute2).Value = 1
        Catch ex As System.Exception
        End Try

        ' After a reset, the device values may all have changed, so the whole panel is reloaded
        ' from the device.
        If AttrID = m_ResetAttrID Then
            InitControls()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the combo and check boxes in step with attribute changes reported by the device. Only
    ''' the Ring Function, Quant View, Bias, Black Lock, Top Lock and Despeckle attributes are
    ''' handled here.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)
        If m_bIgnoreCaptAttrEvents = True Then Exit Sub

        ' Several property-change codes are first mapped onto other codes. For example, 13252
        ' becomes 13201 and so passes the test below. The other listed codes map to values other
        ' than 13201 and are ignored.
        Select Case PropChanged
            Case 13261
                PropChanged = 13213
            Case 13252
                PropChanged = 13201
            Case 13259
                PropChanged = 13211
            Case 13263
                PropChanged = 13217
            Case 13255
                PropChanged = 13207
        End Select

        ' Only notifications from this panel's own device, with the mapped code 13201, update the
        ' controls. The flag is raised so that setting SelectedIndex or Checked is not written
        ' back to the device.
        If CaptDevice Is m_CaptDevice AndAlso PropChanged = 13201 Then
            m_bIgnoreControlEvents = True
            ' The attribute's ID is compared with each stored ID. The matching control then
            ' reloads its value from m_CaptAttrs, not from the event argument.
            Select Case CType(CaptAttribute, IMcCaptDevAttribute2).AttrID
                Case CInt(m_RingFunctionAttrID)
                    RingFunctionControl.SelectedIndex = CType(m_CaptAttrs.Item(m_RingFunctionAttrID), IMcCaptDevAttribute2).Value
                Case CInt(m_QuantViewAttrID)
                    QuantViewControl.Checked = (CType(m_CaptAttrs.Item(m_QuantViewAttrID), IMcCaptDevAttribute2).Value <> 0)
                Case CInt(m_BiasAttrID)
                    BiasControl.Checked = (CType(m_CaptAttrs.Item(m_BiasAttrID), IMcCaptDevAttribute2).Value <> 0)
                Case CInt(m_BlackLockAttrID)
                    BlackLockControl.Checked = (CType(m_CaptAttrs.Item(m_BlackLockAttrID), IMcCaptDevAttribute2).Value <> 0)
                Case CInt(m_TopLockAttrID)
                    TopLockControl.Checked = (CType(m_CaptAttrs.Item(m_TopLockAttrID), IMcCaptDevAttribute2).Value <> 0)
                Case CInt(m_DespeckleAttrID)
                    DespeckleControl.Checked = (CType(m_CaptAttrs.Item(m_DespeckleAttrID), IMcCaptDevAttribute2).Value <> 0)
            End Select
            m_bIgnoreControlEvents = False
        End If

    End Sub

    ''' <summary>
    ''' Reloads all attribute controls from the device before the base class repaints, so a refresh
    ''' also picks up changed device values.
    ''' </summary>
    Public Overrides Sub Refresh()
        Me.InitControls()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Returns True when the given attribute set reports mcTrue for IsSupported on at least one of
    ''' ten attribute names, and False otherwise. It does not check Level or Reset Evolve.
    ''' </summary>
    Private Function EvolveControls(ByVal CaptAttrs As McCaptDevAttributes) As Boolean
        If CaptAttrs.IsSupported("Ring Function") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Quant View") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Electrons") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Bias") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Black Lock") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Black clip") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Top Lock") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("White clip") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Despeckle") = McTriState.mcTrue OrElse _
           CaptAttrs.IsSupported("Threshold") = McTriState.mcTrue Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' On disposal, drops every reference this class holds to the capture objects and its
    ''' dynamically created controls.
    ''' </summary>
    Private Sub ctlCaptEvolve_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        m_App = Nothing
        m_CaptControls = Nothing
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing

        RingFunctionControl = Nothing
        RingFunctionLabel = Nothing
        RingFunctionComboItem0 = Nothing
        RingFunctionComboItem1 = Nothing
        RingFunctionComboItem2 = Nothing
        RingFunctionComboItem3 = Nothing
        QuantViewControl = Nothing
        ElectronsControl = Nothing
        BiasControl = Nothing
        LevelControl = Nothing
        BlackLockControl = Nothing
        BlackClipControl = Nothing
        TopLockControl = Nothing
        WhiteClipControl = Nothing
        DespeckleControl = Nothing
        ThresholdControl = Nothing
        ResetControl = Nothing

    End Sub

End Class
