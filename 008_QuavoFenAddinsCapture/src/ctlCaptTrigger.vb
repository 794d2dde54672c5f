' Builds and runs a panel that shows a capture device's trigger settings and writes user edits
' back to the device's attribute collection. InitControls lays the controls out from top to
' bottom. It creates the type and mode combo boxes and the delay slider group only on the first
' call, and refills their contents on every call; Refresh reruns it. Each editable control carries
' its attribute ID in Tag, so the shared change handlers know which attribute to write. The flag
' m_bIgnoreControlEvents is raised whenever code, rather than the user, sets a control, so those
' changes are not written back, while device notifications come in through
' CaptDevice_AttributeChanged, which moves the combo selections to match new values.
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application

''' <summary>
''' Sub-panel that expects to sit two levels inside a McCapturePanel, whose trigger group box title
''' it sets in InitControls.
''' </summary>
Public Class ctlCaptTrigger
    Inherits CaptureSubPanel


    ''' <summary>
    ''' Vertical gap in pixels added after each control as InitControls stacks them.
    ''' </summary>
    Private Const UIControlPadding As Integer = 6
    ''' <summary>
    ''' Device objects the panel works with; InitControls reads m_CaptAttrs throughout and passes
    ''' all five of these to the delay slider group.
    ''' </summary>
    Dim m_App As McApplication
    Dim m_CaptControls As McAddInCaptureControls
    Dim m_Capture As McCapture
    Dim m_CaptDevice As McCaptDevice
    Dim m_CaptAttrs As McCaptDevAttributes

    Dim m_bIgnoreCaptAttrEvents As Boolean
    ''' <summary>
    ''' Raised around every change the code makes to a control, so the change handlers below do not
    ''' echo that value back to the device; it must be lowered again afterwards or user edits are
    ''' ignored.
    ''' </summary>
    Dim m_bIgnoreControlEvents As Boolean
    ''' <summary>
    ''' Records whether the enable-trigger checkbox was shown on the last InitControls.
    ''' </summary>
    Dim m_bTriggerSupport As Boolean
    ''' <summary>
    ''' Attribute IDs for the four trigger settings; the type, mode and delay IDs are read from the
    ''' attribute collection only when their controls are first created, and btnReset_Click uses all
    ''' four.
    ''' </summary>
    Dim m_TriggerAttrID As mcCaptAttrIDs
    Dim m_TriggerTypeAttrID As mcCaptAttrIDs
    Dim m_TriggerModeAttrID As mcCaptAttrIDs
    Dim m_TriggerDelayAttrID As mcCaptAttrIDs

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Lays out the supported trigger controls from top to bottom, keeping the running top position
    ''' in ncontrolYPos, then sizes the panel to fit. It can be called repeatedly: existing controls
    ''' are reused and their items and values are reloaded, while their positions stay where the
    ''' first call put them.
    ''' </summary>
    Public Sub InitControls()

        Dim nAttr As Integer

        Dim ncontrolYPos As Integer = 3

        Dim bGroupCreated As Boolean = False

        Me.SuspendLayout()

        ' The checkbox appears only when the device reports the trigger attribute as supported;
        ' otherwise it is hidden and takes no vertical space.
        If (m_CaptAttrs.IsSupported(m_TriggerAttrID) = mcCaptAttrSupport.ciSupported) Then

            Me.chkTrigger.Visible = True
            Me.chkTrigger.Top = ncontrolYPos + chkTrigger.Margin.Top
            m_bTriggerSupport = True
            Me.chkTrigger.Tag = m_TriggerAttrID

            ' Setting Checked raises CheckedChanged; the flag stops that from writing the same
            ' value back to the device.
            m_bIgnoreControlEvents = True
            ' Only a value of exactly 1 counts as checked; any other value leaves the box clear.
            If m_CaptAttrs(m_TriggerAttrID).Value = 1 Then
                Me.chkTrigger.Checked = True
            Else
                Me.chkTrigger.Checked = False
            End If
            m_bIgnoreControlEvents = False

            ' add control height and padding
            ncontrolYPos += chkTrigger.Height + UIControlPadding

            SetSuperToolTip(chkTrigger, My.Resources.SuperToolTips.sEnableTrigger, Nothing, My.Resources.SuperToolTips.sEnableTriggerInfo, Nothing)

        Else
            Me.chkTrigger.Visible = False
            m_bTriggerSupport = False

        End If

        If (m_CaptAttrs.IsSupported("TriggerType") = mcCaptAttrSupport.ciSupported) Then

            ' The combo box and its label are built only on the first call; later calls reuse
            ' them, and bGroupCreated tells the code below whether they still need to be added to
            ' the panel.
            If (Me.TriggerTypeControl Is Nothing) Then

                Me.TriggerTypeLabel = New DevComponents.DotNetBar.LabelX
                Me.TriggerTypeLabel.Size = New System.Drawing.Size(100, 21)
                Me.TriggerTypeLabel.Name = "TriggerTypeLabel"

                Me.TriggerTypeControl = New DevComponents.DotNetBar.Controls.ComboBoxEx
                Me.TriggerTypeControl.DisplayMember = "Text"
                Me.TriggerTypeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
                Me.TriggerTypeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                Me.TriggerTypeControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                Me.TriggerTypeControl.FormattingEnabled = True
                Me.TriggerTypeControl.Name = "TriggerTypeControl"
                Me.TriggerTypeControl.Size = New System.Drawing.Size(188, 21)
                Me.TriggerTypeControl.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)

                ' The attribute ID goes into Tag so the shared SelectedValueChanged handler can
                ' tell which attribute to write.
                Me.m_TriggerTypeAttrID = m_CaptAttrs("TriggerType").AttrID
                Me.TriggerTypeControl.Tag = Me.m_TriggerTypeAttrID

                bGroupCreated = True

            Else
                bGroupCreated = False
            End If

            m_bIgnoreControlEvents = True
            ' Items are rebuilt on every call so the list follows the range the device currently
            ' reports.
            Me.TriggerTypeControl.Items.Clear()

            Dim nAttrMin As Integer = m_CaptAttrs("TriggerType").Min
            Dim nAttrMax As Integer = m_CaptAttrs("TriggerType").Max
            ' One item is added per value from Min to Max, but only values 0 to 3 have a case, so
            ' any other value gets no item. The item's position, not its Tag, is what the rest of
            ' the class treats as the attribute value: a range of 0 to 2 gives three items, and
            ' value 2 selects the third.
            For nAttr = nAttrMin To nAttrMax

                Select Case nAttr

                    Case 0


                        Me.TriggerTypeComboItem0 = New DevComponents.Editors.ComboItem()
                        Me.TriggerTypeComboItem0.Text = m_CaptAttrs("TriggerType").TableDesc(nAttr)
                        Me.TriggerTypeComboItem0.Tag = 0
                        Me.TriggerTypeControl.Items.Add(Me.TriggerTypeComboItem0)


                    Case 1

                        Me.TriggerTypeComboItem1 = New DevComponents.Editors.ComboItem()
                        Me.TriggerTypeComboItem1.Text = m_CaptAttrs("TriggerType").TableDesc(nAttr)
                        Me.TriggerTypeComboItem1.Tag = 1
                        Me.TriggerTypeControl.Items.Add(Me.TriggerTypeComboItem1)

                    Case 2


                        Me.TriggerTypeComboItem2 = New DevComponents.Editors.ComboItem()
                        Me.TriggerTypeComboItem2.Text = m_CaptAttrs("TriggerType").TableDesc(nAttr)
                        Me.TriggerTypeComboItem2.Tag = 2
                        Me.TriggerTypeControl.Items.Add(Me.TriggerTypeComboItem2)


                    Case 3
                        Me.TriggerTypeComboItem3 = New DevComponents.Editors.ComboItem()
                        Me.TriggerTypeComboItem3.Tag = 3
                        Me.TriggerTypeComboItem3.Text = m_CaptAttrs("TriggerType").TableDesc(nAttr)
                        Me.TriggerTypeControl.Items.Add(Me.TriggerTypeComboItem3)

                End Select

            Next

            ' Add controls only once...otherwise sort order may get lost
            If (bGroupCreated) Then
                ' Adding the controls and the handler only on creation keeps a later call from
                ' attaching a second copy of the handler, which would write each selection twice.
                Me.Controls.Add(Me.TriggerTypeControl)
                Me.Controls.Add(Me.TriggerTypeLabel)
                ' The label sits at x 3 and the combo at x 109, both three pixels below the
                ' running position; this is the only place they are positioned.
                Me.TriggerTypeControl.Location = New System.Drawing.Point(109, ncontrolYPos + 3)
                Me.TriggerTypeLabel.Location = New System.Drawing.Point(3, ncontrolYPos + 3)
                Me.TriggerTypeLabel.Text = My.Resources.Resources.sTriggerType
                AddHandler Me.TriggerTypeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged

            End If

            ' Assign the value to the control
            Dim nValue As Integer = m_CaptAttrs("TriggerType").Value
            ' A value outside the item range sets no selection, and since Items.Clear above
            ' removed the old items, the combo is left with none selected.
            If (0 <= nValue) And (nValue < Me.TriggerTypeControl.Items.Count) Then
                Me.TriggerTypeControl.SelectedIndex = nValue
            End If
            m_bIgnoreControlEvents = False

            ' add control height and padding
            ncontrolYPos += TriggerTypeControl.Height + UIControlPadding

            ' Set an appropriate tooltip
            SetSuperToolTip(TriggerTypeControl _
                                , My.Resources.SuperToolTips.sTriggerType _
                                , Nothing _
                                , My.Resources.SuperToolTips.sTriggerTypeInfo _
                                , Nothing)

        End If

        ' Same pattern as the trigger type: the combo and label are created once, items are
        ' refilled each call with cases for values 0 to 7, and the selected index stands for the
        ' attribute value.
        If (m_CaptAttrs.IsSupported("TriggerMode") = mcCaptAttrSupport.ciSupported) Then

            If (Me.TriggerModeControl Is Nothing) Then

                Me.TriggerModeLabel = New DevComponents.DotNetBar.LabelX
                Me.TriggerModeLabel.size = New System.Drawing.Size(100, 21)
                Me.TriggerModeLabel.Name = "TriggerModeLabel"

                Me.TriggerModeControl = New DevComponents.DotNetBar.Controls.ComboBoxEx
                Me.TriggerModeControl.DisplayMember = "Text"
                Me.TriggerModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
                Me.TriggerModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                Me.TriggerModeControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
                Me.TriggerModeControl.FormattingEnabled = True
                Me.TriggerModeControl.Name = "TriggerModeControl"
                Me.TriggerModeControl.Size = New System.Drawing.Size(188, 21)
                Me.TriggerModeControl.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)

                Me.m_TriggerModeAttrID = m_CaptAttrs("TriggerMode").AttrID
                Me.TriggerModeControl.Tag = Me.m_TriggerModeAttrID

                bGroupCreated = True

            Else
                bGroupCreated = False
            End If

            m_bIgnoreControlEvents = True
            Me.TriggerModeControl.Items.Clear()

            Dim nAttrMin As Integer = m_CaptAttrs("TriggerMode").Min
            Dim nAttrMax As Integer = m_CaptAttrs("TriggerMode").Max
            For nAttr = nAttrMin To nAttrMax


                Select Case nAttr

                    Case 0

                        Me.TriggerModeComboItem0 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem0.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeComboItem0.Tag = 0
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem0)

                    Case 1

                        Me.TriggerModeComboItem1 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem1.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeComboItem1.Tag = 1
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem1)

                    Case 2

                        Me.TriggerModeComboItem2 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem2.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeComboItem2.Tag = 2
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem2)


                    Case 3

                        Me.TriggerModeComboItem3 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem3.Tag = 3
                        Me.TriggerModeComboItem3.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem3)

                    Case 4

                        Me.TriggerModeComboItem4 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem4.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeComboItem4.Tag = 4
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem4)

                    Case 5

                        Me.TriggerModeComboItem5 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem5.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeComboItem5.Tag = 5
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem5)

                    Case 6

                        Me.TriggerModeComboItem6 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem6.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeComboItem6.Tag = 6
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem6)

                    Case 7

                        Me.TriggerModeComboItem7 = New DevComponents.Editors.ComboItem()
                        Me.TriggerModeComboItem7.Tag = 7
                        Me.TriggerModeComboItem7.Text = m_CaptAttrs("TriggerMode").TableDesc(nAttr)
                        Me.TriggerModeControl.Items.Add(Me.TriggerModeComboItem7)

                End Select

            Next

            ' Add controls only once...otherwise sort order may get lost
            If (bGroupCreated) Then
                Me.Controls.Add(Me.TriggerModeControl)
                Me.Controls.Add(Me.TriggerModeLabel)
                Me.TriggerModeControl.Location = New System.Drawing.Point(109, ncontrolYPos + 3)
                Me.TriggerModeLabel.Location = New System.Drawing.Point(3, ncontrolYPos + 3)
                Me.TriggerModeLabel.Text = My.Resources.Resources.sTriggerMode
                AddHandler Me.TriggerModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged

            End If

            ' Assign the value to the control
            Dim nValue As Integer = m_CaptAttrs("TriggerMode").Value
            If (0 <= nValue) And (nValue < Me.TriggerModeControl.Items.Count) Then
                Me.TriggerModeControl.SelectedIndex = nValue
            End If
            m_bIgnoreControlEvents = False

            ' add control height and padding
            ncontrolYPos += TriggerModeControl.Height + UIControlPadding

            ' Set an appropriate tooltip
            SetSuperToolTip(TriggerModeControl _
                                , My.Resources.SuperToolTips.sTriggerMode _
                                , Nothing _
                                , My.Resources.SuperToolTips.sTriggerModeInfo _
                                , Nothing)

        End If


        ' The delay uses a slider group that is given the attribute collection and the delay ID,
        ' so this class attaches no change handler of its own to it.
        If m_CaptAttrs.IsSupported("TriggerDelay") = mcCaptAttrSupport.ciSupported Then

            If Me.TriggerDelayControl Is Nothing Then

                Me.TriggerDelayControl = New ctlCaptSliderGroup
                m_TriggerDelayAttrID = m_CaptAttrs("TriggerDelay").AttrID
                ' If Initialize returns False, the group is dropped, so the next call to
                ' InitControls tries to create it again.
                If Me.TriggerDelayControl.Initialize(m_App, _
                                                  m_CaptControls, _
                                                  m_Capture, _
                                                  m_CaptDevice, _
                                                  m_CaptAttrs, _
                                                  m_TriggerDelayAttrID, _
                                                  False, _
                                                  "Integer", _
                                                  -1, _
                                                  Nothing, _
                                                  False, _
                                                  False) = True Then

                    Me.Controls.Add(Me.TriggerDelayControl)
                    Me.TriggerDelayControl.Location = New System.Drawing.Point(3, ncontrolYPos)
                    Me.TriggerDelayControl.sldControl.Text = My.Resources.Resources.sTriggerDelay
                Else
                    Me.TriggerDelayControl = Nothing
                End If

            End If

            ' RefreshControl runs on every call, whether the group is new or reused; the same
            ' tooltip goes on both the slider and its numeric box.
            If (Not Me.TriggerDelayControl Is Nothing) Then

                Me.TriggerDelayControl.RefreshControl()
                ncontrolYPos += TriggerDelayControl.Height + UIControlPadding

                ' Set an appropriate tooltip
                SetSuperToolTip(TriggerDelayControl.sldControl _
                                    , My.Resources.SuperToolTips.sTriggerDelay _
                                    , Nothing _
                                    , My.Resources.SuperToolTips.sTriggerDelayInfo _
                                    , Nothing)

                SetSuperToolTip(TriggerDelayControl.nudControl _
                                    , My.Resources.SuperToolTips.sTriggerDelay _
                                    , Nothing _
                                    , My.Resources.SuperToolTips.sTriggerDelayInfo _
                                    , Nothing)

            End If

        End If

        Dim mp As McCapturePanel
        ' The grandparent is converted to McCapturePanel by this assignment, so the panel must be
        ' hosted two levels inside one or the conversion fails at run time.
        mp = Me.Parent.Parent
        mp.bxTrigger.Text = My.Resources.Resources.cCaptTriggerPanelTitle

        ' The height covers the stacked controls plus the reset button. With only a 23-pixel
        ' checkbox, ncontrolYPos ends at 3 + 23 + 6 = 32, and a 23-pixel button with a bottom
        ' margin of 3 gives 32 + 3 + 23 + 3 = 61.
        Me.Size = New System.Drawing.Size(Me.Width, ncontrolYPos + 3 + Me.btnReset.Height + Me.btnReset.Margin.Bottom)
        Me.ResumeLayout()

        ' Set an appropriate tooltip
        SetSuperToolTip(btnReset _
                            , My.Resources.SuperToolTips.sResetDefault _
                            , Nothing _
                            , My.Resources.SuperToolTips.sResetDefaultInfo _
                            , Nothing)

    End Sub
    ''' <summary>
    ''' Shared by both combo boxes: writes the selected index to the attribute whose ID is in the
    ''' sender's Tag. Any exception from the write is caught and dropped, so a refused value is not
    ''' reported and the selection stays as the user set it.
    ''' </summary>
    Private Sub ComboBoxExControl_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If m_bIgnoreControlEvents Then Return

        ' get the control object
        Dim cb As DevComponents.DotNetBar.Controls.ComboBoxEx = sender

        ' get the attribute id and the selected index
        Dim nAttrID As mcCaptAttrIDs = cb.Tag
        Dim nValue As Integer = cb.SelectedIndex

        ' try to apply it to the attribute

        Try
            m_CaptAttrs(nAttrID).Value = nValue
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes 1 for checked and 0 for cleared to the attribute in the checkbox's Tag, which
    ''' InitControls sets only when the trigger attribute is supported; errors from the write are
    ''' dropped.
    ''' </summary>
    Private Sub CheckBoxXControl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrigger.CheckedChanged

        If m_bIgnoreControlEvents Then Return

        ' get the control object
        Dim cb As DevComponents.DotNetBar.Controls.CheckBoxX = sender

        ' get the attribute id and the selected index
        Dim nAttrID As mcCaptAttrIDs = cb.Tag
        Dim nValue As Integer
        If cb.Checked Then nValue = 1 Else nValue = 0

        ' try to apply it to the attribute

        Try
            m_CaptAttrs(nAttrID).Value = nValue
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same write pattern for a numeric up-down control: its Tag holds the attribute ID, its value
    ''' is written directly, and errors are dropped.
    ''' </summary>
    Private Sub McNumericUpDownForm_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If m_bIgnoreControlEvents Then Return

        ' get the control object
        Dim cb As QuavoFen.Controls.Common.Vb.McNumericUpDownForm = sender

        ' get the attribute id 
        Dim nAttrID As mcCaptAttrIDs = cb.Tag

        ' try to apply it to the attribute

        Try
            m_CaptAttrs(nAttrID).Value = cb.value
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Handles a device attribute notification by moving the matching combo box to the new value.
    ''' The property code is first mapped onto the codes this method compares against, so, for
    ''' example, a Setting change is treated as a Value change.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)

        If m_bIgnoreCaptAttrEvents Then Return

        ' depending on Device-Driver
        ' fake another PropChanged-value to bypass the mcISCapControlGroup framework

        If (PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrMin) Then
            PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrAbsoluteMin
        ElseIf (PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrSetting) Then
            PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrValue
        ElseIf (PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrValidFlag) Then
            PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrValid
        ElseIf (PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrMax) Then
            PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrAbsoluteMax
        ElseIf (PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrControl) Then
            PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrSupport

        End If

        ' Notifications from any other device are ignored, and after the remapping above, only
        ' Value changes lead to any work.
        If CaptDevice Is m_CaptDevice Then

            ' The Event comes from the Device that this Panel refers to

            If PropChanged = mcCaptDevAttributeProperty.cCaptDevAttrValue Then

                ' Value-Change (may comes from scripts)
                ' suppress events caused by changes to the appearance of this panel
                m_bIgnoreControlEvents = True

                Dim nAttrID As mcCaptAttrIDs = CaptAttribute.AttrID
                Dim nValue As Integer

                ' Only the type and mode combos are updated here; this method does not touch the
                ' checkbox or the delay group.
                If nAttrID = m_TriggerTypeAttrID Then
                    nValue = m_CaptAttrs(m_TriggerTypeAttrID).Value
                    If Not TriggerTypeControl Is Nothing Then
                        ' An out-of-range value leaves the current selection, and the
                        ' index-equals-value rule from InitControls applies here too.
                        If (0 <= nValue) And (nValue < Me.TriggerTypeControl.Items.Count) Then
                            Me.TriggerTypeControl.SelectedIndex = nValue
                        End If
                    End If
                ElseIf nAttrID = m_TriggerModeAttrID Then
                    nValue = m_CaptAttrs(m_TriggerModeAttrID).Value
                    If Not TriggerModeControl Is Nothing Then
                        If (0 <= nValue) And (nValue < Me.TriggerModeControl.Items.Count) Then
                            Me.TriggerModeControl.SelectedIndex = nValue
                        End If
                    End If
                End If
                m_bIgnoreControlEvents = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets each trigger attribute the device supports back to its default, checking support per
    ''' attribute so unsupported ones are skipped. Nothing in this method updates the controls
    ''' directly.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        If m_CaptAttrs.IsSupported(m_TriggerAttrID) = mcCaptAttrSupport.ciSupported Then
            m_CaptAttrs(m_TriggerAttrID).Value = m_CaptAttrs(m_TriggerAttrID).Default
        End If

        If m_CaptAttrs.IsSupported(m_TriggerTypeAttrID) = mcCaptAttrSupport.ciSupported Then
            m_CaptAttrs(m_TriggerTypeAttrID).Value = m_CaptAttrs(m_TriggerTypeAttrID).Default
        End If

        If m_CaptAttrs.IsSupported(Me.m_TriggerModeAttrID) = mcCaptAttrSupport.ciSupported Then
            m_CaptAttrs(Me.m_TriggerModeAttrID).Value = m_CaptAttrs(Me.m_TriggerModeAttrID).Default
        End If

        If m_CaptAttrs.IsSupported(Me.m_TriggerDelayAttrID) = mcCaptAttrSupport.ciSupported Then
            m_CaptAttrs(Me.m_TriggerDelayAttrID).Value = m_CaptAttrs(Me.m_TriggerDelayAttrID).Default
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the contents through InitControls before the base repaint, so a refresh also
    ''' re-reads ranges and values from the device.
    ''' </summary>
    Public Overrides Sub Refresh()

        InitControls()
        MyBase.Refresh()

    End Sub

    ''' <summary>
    ''' Returns the text after the first " - " separator, or Nothing when there is none; for "Main -
    ''' Cam A - 2" it returns "Cam A - 2".
    ''' </summary>
    Private Function GetCameraName(ByVal sControlKey As String) As String
        Dim sCamName As String = Nothing
        If sControlKey.Contains(" - ") Then
            sCamName = sControlKey.Substring(sControlKey.IndexOf(" - ") + 3)
        End If
        Return sCamName
    End Function

    ''' <summary>
    ''' True only when the device reports the trigger-count attribute as supported; any other
    ''' support state gives False.
    ''' </summary>
    Private Function TriggerControls(ByVal CaptAttrs As McCaptDevAttributes) As Boolean

        If CaptAttrs.IsSupported(mcCaptAttrIDs.ciCaptAttrTriggerCnt) = mcCaptAttrSupport.ciSupported Then
            Return True
        End If

        Return False

    End Function


End Class
