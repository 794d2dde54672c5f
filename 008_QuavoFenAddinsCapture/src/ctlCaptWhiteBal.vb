' Builds and runs a capture sub-panel for colour settings: per-channel white balance sliders, an
' auto white balance command, colour filter, colour wheel, colour correction and Bayer mode
' options, and a white balance region of interest (ROI). InitControls creates each option control
' once, for device attributes reported as supported, then stacks the controls vertically and sizes
' the panel. RefreshControls then shows or hides the white balance parts and loads the ROI spin
' boxes. User edits flow back to the device through shared handlers keyed by each control's Tag,
' and device notifications flow forward into the controls; paired ignore flags stop each direction
' from echoing the other. The ROI can also be dragged as a rectangle on a preview overlay,
' converted between preview and full-frame coordinates using binning and a subregion offset.
Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Overlays
Imports DevComponents.DotNetBar.Controls

<CLSCompliantAttribute(False)> <GuidAttribute("181D7941-D842-45e5-B43A-2799A59657FE")> _
Public Class ctlCaptWhiteBal
    Inherits CaptureSubPanel

#Region "Member declarations & initialization"

    ''' <summary>
    ''' Smallest ROI width and height, in pixels, that the width and height spin boxes accept and
    ''' that a dragged overlay rectangle is stretched to.
    ''' </summary>
    Private Const MININUM_WB_ROI As Integer = 5

    ''' <summary>
    ''' m_App runs named application commands and shows errors; the capture controls object turns
    ''' preview on and off and hands out the preview overlay.
    ''' </summary>
    Private m_App As QuavoFen.IQL.Application.McApplication
    Private m_CaptControls As McAddInCaptureControls

    ''' <summary>
    ''' m_CaptAttrs is the attribute collection that almost every handler reads and writes. Most
    ''' methods use it without a null check, so it must be set before InitControls or any event
    ''' runs.
    ''' </summary>
    Private m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes

    ''' <summary>
    ''' IDs for the per-channel white balance value, the calculate command and the ROI attribute,
    ''' with -1 as their starting value. RefreshControls hides all white balance parts unless the
    ''' command ID is reported as supported.
    ''' </summary>
    Private m_WhiteBalAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_WhiteBalCmdAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_WhiteBalRgnAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)

    ''' <summary>
    ''' InitControls fills these in from the attribute found by name, on the call that first creates
    ''' the matching control. CaptDevice_AttributeChanged compares incoming attribute IDs against
    ''' them to route each notification to its control.
    ''' </summary>
    Private m_ColorFilterAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_ColorWheelAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)

    Private m_PreviewColorCorrectAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_AcquireColorCorrectAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)

    Private m_BayerModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)
    Private m_PreviewBayerModeAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)

    ''' <summary>
    ''' Used by GetBinningValues; while this ID is not reported as supported, both binning factors
    ''' stay 1.
    ''' </summary>
    Private m_BinningAttrID As mcCaptAttrIDs = CType(-1, mcCaptAttrIDs)

    Private m_dSliderFactor As Double

    ''' <summary>
    ''' True while the ROI is being edited on the preview overlay. ButtonXSetROI_Click toggles it,
    ''' and btnCalculateWB_Click ends an edit that is still open.
    ''' </summary>
    Private m_bSettingROI As Boolean

    ''' <summary>
    ''' Declared WithEvents so the ObjectMoved and ObjectHandleMoved handlers follow whichever
    ''' overlay is assigned here; assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents m_GraphOverlay As McGraphOverlay
    Private m_GraphOvlyRectObj As McGraphObjRect
    ''' <summary>
    ''' Set around programmatic SetPosition and SetHandle calls, so the move events those calls
    ''' raise are not handled as user drags.
    ''' </summary>
    Private m_bIgnoreOvlEvents As Boolean

    ''' <summary>
    ''' Current ROI in full-frame coordinates as left, top, right, bottom with inclusive edges, so
    ''' width is right - left + 1. UpdateControls writes this whole array to the region attribute.
    ''' </summary>
    Private m_CurValue() As Integer = New Integer(3) {}
    ''' <summary>
    ''' Allowed min, max, step and default for each of the four ROI coordinates, in the same order
    ''' as m_CurValue. SetControlRange fills it.
    ''' </summary>
    Private m_ControlRange() As CaptAttrRange = New CaptAttrRange(3) {}
    ''' <summary>
    ''' Subregion offset. Elements 0 and 1 are subtracted from left and top to give spin-box and
    ''' overlay coordinates; elements 2 and 3 hold the far edges.
    ''' </summary>
    Private m_SubRegion() As Integer = New Integer(3) {}

    ''' <summary>
    ''' Set while code loads the option controls or spin boxes, so their change handlers do not
    ''' write the same values back to the device.
    ''' </summary>
    Private m_bIgnoreControlEvents As Boolean
    ''' <summary>
    ''' Set while UpdateControls writes the ROI, so the notification raised by that write does not
    ''' reload the controls.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean

    ''' <summary>
    ''' Passed to each slider group's Initialize to choose which channel of the shared white balance
    ''' attribute it edits.
    ''' </summary>
    Public Enum ColorChannel
        Red
        Green
        Blue
    End Enum

    ''' <summary>
    ''' Debounces ROI spin-box edits: nudROI_ValueChanged restarts it on each change, and
    ''' ControlsDelayedSet stops it after writing.
    ''' </summary>
    Private WaitTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Re-entrancy guard for InitControls. Attribute notifications are also dropped while it is
    ''' set, because InitControls writes to the controls itself.
    ''' </summary>
    Private m_bInitingControls As Boolean

#End Region

#Region "Intializations / Overrides"

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Rebuilds, reloads and repositions every option control from the current attribute state
    ''' before the base repaint. A refresh therefore also picks up attributes that have become
    ''' supported since the last call.
    ''' </summary>
    Public Overrides Sub Refresh()

        Call Me.InitControls()
        MyBase.Refresh()

    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Closes an open ROI edit first by calling ButtonXSetROI_Click, whose closing branch saves the
    ''' dragged rectangle into the region attribute. Only after that does it write 1 to the command
    ''' attribute, so the command runs with the region the user sees on screen. Nothing happens
    ''' while the attribute collection is unset.
    ''' </summary>
    Private Sub btnCalculateWB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalculateWB.Click

        If m_CaptAttrs Is Nothing Then Exit Sub

        If m_bSettingROI Then Me.ButtonXSetROI_Click(Nothing, New System.EventArgs)

        If m_CaptAttrs.IsSupported(m_WhiteBalCmdAttrID) = McTriState.mcTriStateTrue Then
            m_CaptAttrs(m_WhiteBalCmdAttrID).Value = 1
        End If

    End Sub

    ''' <summary>
    ''' Restores the white balance values, the ROI and each named colour option to the attribute's
    ''' Default. Options that report SupportPvw also get their preview value set to PvwDefault.
    ''' Attributes not reported as supported are skipped, and RefreshControls then reloads slider
    ''' visibility and the ROI spin boxes from the new values.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click

        If m_CaptAttrs.IsSupported(m_WhiteBalAttrID) = McTriState.mcTriStateTrue Then
            m_CaptAttrs(m_WhiteBalAttrID).Value = m_CaptAttrs(m_WhiteBalAttrID).Default
        End If

        If m_CaptAttrs.IsSupported(m_WhiteBalRgnAttrID) = McTriState.mcTriStateTrue Then
            m_CaptAttrs(m_WhiteBalRgnAttrID).Value = m_CaptAttrs(m_WhiteBalRgnAttrID).Default
        End If

        ' The colour and Bayer options are looked up by name here, not through the cached IDs, so
        ' the reset still works before InitControls has stored those IDs.
        If m_CaptAttrs.IsSupported("ColorFilter") = McTriState.mcTriStateTrue Then
            m_CaptAttrs("ColorFilter").Value = m_CaptAttrs("ColorFilter").Default
            If m_CaptAttrs("ColorFilter").SupportPvw Then
                m_CaptAttrs("ColorFilter").PvwValue = m_CaptAttrs("ColorFilter").PvwDefault
            End If
        End If

        If m_CaptAttrs.IsSupported("ColorWheel") = McTriState.mcTriStateTrue Then
            m_CaptAttrs("ColorWheel").Value = m_CaptAttrs("ColorWheel").Default
            If m_CaptAttrs("ColorWheel").SupportPvw Then
                m_CaptAttrs("ColorWheel").PvwValue = m_CaptAttrs("ColorWheel").PvwDefault
            End If
        End If

        If m_CaptAttrs.IsSupported("Preview Color Correction") = McTriState.mcTriStateTrue Then
            m_CaptAttrs("Preview Color Correction").Value = m_CaptAttrs("Preview Color Correction").Default
            If m_CaptAttrs("Preview Color Correction").SupportPvw Then
                m_CaptAttrs("Preview Color Correction").PvwValue = m_CaptAttrs("Preview Color Correction").PvwDefault
            End If
        End If

        If m_CaptAttrs.IsSupported("Acquire Color Correction") = McTriState.mcTriStateTrue Then
            m_CaptAttrs("Acquire Color Correction").Value = m_CaptAttrs("Acquire Color Correction").Default
            If m_CaptAttrs("Acquire Color Correction").SupportPvw Then
                m_CaptAttrs("Acquire Color Correction").PvwValue = m_CaptAttrs("Acquire Color Correction").PvwDefault
            End If
        End If

        If m_CaptAttrs.IsSupported("BayerMode") = McTriState.mcTriStateTrue Then
            m_CaptAttrs("BayerMode").Value = m_CaptAttrs("BayerMode").Default
            If m_CaptAttrs("BayerMode").SupportPvw Then
                m_CaptAttrs("BayerMode").PvwValue = m_CaptAttrs("BayerMode").PvwDefault
            End If
        End If

        If m_CaptAttrs.IsSupported("PrvBayerMode") = McTriState.mcTriStateTrue Then
            m_CaptAttrs("PrvBayerMode").Value = m_CaptAttrs("PrvBayerMode").Default
            If m_CaptAttrs("PrvBayerMode").SupportPvw Then
                m_CaptAttrs("PrvBayerMode").PvwValue = m_CaptAttrs("PrvBayerMode").PvwDefault
            End If
        End If

        Call RefreshControls()

    End Sub

    ''' <summary>
    ''' Shared by the colour wheel combo and both Bayer mode combos. Tag holds the attribute ID and
    ''' the selected index is written as the value, so each list position must equal its attribute
    ''' value. A rejected write is swallowed, and the combo keeps the user's choice.
    ''' </summary>
    Private Sub ComboBoxExControl_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If m_bIgnoreControlEvents Then Exit Sub

        Dim nSelValue As Integer
        Dim nAttrID As mcCaptAttrIDs
        Dim ComboBoxExControl As ComboBoxEx = CType(sender, ComboBoxEx)

        nAttrID = CType(ComboBoxExControl.Tag, mcCaptAttrIDs)
        nSelValue = ComboBoxExControl.SelectedIndex

        Try
            ' Late-bound write: with Option Strict Off, the Integer index is passed to the
            ' attribute's Value as is.
            m_CaptAttrs(nAttrID).Value = nSelValue
        Catch exp As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shared by all three option check boxes. Tag holds the attribute ID, and the value written is
    ''' 1 when checked or 0 when not.
    ''' </summary>
    Private Sub CheckBoxXControl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If m_bIgnoreControlEvents Then Exit Sub

        Dim nValue As Integer
        Dim nAttrID As mcCaptAttrIDs
        Dim bWasPreviewing As Boolean
        Dim CheckBoxXControl As CheckBoxX = CType(sender, CheckBoxX)

        nAttrID = CType(CheckBoxXControl.Tag, mcCaptAttrIDs)

        ' Only the colour filter switches preview off around its write. Preview is turned back on
        ' only when that first TurnPreviewOffOn call returned True; for every other check box
        ' bWasPreviewing stays False.
        If nAttrID = m_ColorFilterAttrID Then
            bWasPreviewing = m_CaptControls.TurnPreviewOffOn(m_CaptDevice, False)
        End If

        nValue = IIf(CheckBoxXControl.Checked, 1, 0)

        Try
            m_CaptAttrs(nAttrID).Value = nValue
        Catch exp As Exception
        End Try

        If bWasPreviewing Then m_CaptControls.TurnPreviewOffOn(m_CaptDevice, bWasPreviewing)

    End Sub

    ''' <summary>
    ''' Toggles ROI editing. Opening an edit starts the camera preview if needed, puts a rectangle
    ''' on the preview overlay placed from m_CurValue, and selects the overlay's selection tool.
    ''' Closing an edit converts the rectangle back to full-frame coordinates, writes it to the
    ''' region attribute, then removes the rectangle and the overlay.
    ''' </summary>
    Private Sub ButtonXSetROI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXSetROI.Click

        ' Checked only when an edit is opening; closing an edit leaves the preview state as it is.
        If Not m_CaptDevice.IsPreviewOn AndAlso Not m_bSettingROI Then Me.m_App.Commands("CameraPreview").Execute()

        If Not m_bSettingROI Then

            ' If no overlay comes back, no rectangle is created, but edit mode is still entered
            ' and the button text still changes.
            m_GraphOverlay = Me.m_CaptControls.GetPreviewOverlay(m_CaptDevice)

            If Not m_GraphOverlay Is Nothing Then
                Call Me.iROICreate(True)

                m_GraphOverlay.SelectTool("McGraphToolSelect", "", 0)
            End If

            Me.ButtonXSetROI.Text = My.Resources.cSaveROI
            m_bSettingROI = True

        Else

            ' Must run before DestroyPreviewOverlay, because it reads the rectangle's bounds from
            ' the overlay that is about to be destroyed.
            Call Me.iROIPvwUpdate(False, True)

            Me.m_CaptControls.DestroyPreviewOverlay(Me.m_CaptDevice)

            ' Remove(False) takes the rectangle off the overlay before both references are
            ' cleared; the next iROICreate then looks the rectangle up or makes it again.
            If Not m_GraphOvlyRectObj Is Nothing Then m_GraphOvlyRectObj.Remove(False)
            m_GraphOvlyRectObj = Nothing
            m_GraphOverlay = Nothing

            Me.ButtonXSetROI.Text = My.Resources.cSetROI
            m_bSettingROI = False

        End If

    End Sub

#End Region

#Region "Capture Events"

    ''' <summary>
    ''' Device notification handler. It ignores notifications during InitControls and during
    ''' UpdateControls' own write, and it also ignores other devices and notification codes outside
    ''' the accepted set.
    ''' </summary>
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As McCaptDevice, ByVal CaptAttribute As McCaptDevAttribute, ByVal PropChanged As Integer)

        If m_bIgnoreCaptAttrEvents Then Exit Sub

        If m_bInitingControls Then Exit Sub

        'use only the local notifications
        Select Case PropChanged
            ' Each of these five codes is folded onto its paired code, so the filter and the
            ' region branch below need to test only one form of each.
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

        If CaptDevice Is m_CaptDevice AndAlso (PropChanged = 13201 _
                                               OrElse PropChanged = 13207 _
                                               OrElse PropChanged = 13205 _
                                               OrElse PropChanged = 13215 _
                                               OrElse PropChanged = 13217) Then

            ' Stops the option control handlers from writing the values just read straight back to
            ' the device.
            m_bIgnoreControlEvents = True
            Select Case CType(CaptAttribute, IMcCaptDevAttribute2).AttrID

                Case Is = m_ColorFilterAttrID
                    ' A colour filter change also re-runs InitControls. InitControls ends in
                    ' RefreshControls, which shows or hides the white balance sliders and the
                    ' calculate button for the new filter state.
                    ColorFilterControl.Checked = (m_CaptAttrs(m_ColorFilterAttrID).Value <> 0)
                    Call InitControls()

                Case Is = m_ColorWheelAttrID
                    ' SelectedIndex is taken directly from the attribute value, so this relies on
                    ' the same position-equals-value list that InitControls builds.
                    ColorWheelControl.SelectedIndex = m_CaptAttrs(m_ColorWheelAttrID).Value

                Case Is = m_PreviewColorCorrectAttrID
                    PreviewColorCorrectControl.Checked = (m_CaptAttrs(m_PreviewColorCorrectAttrID).Value <> 0)

                Case Is = m_AcquireColorCorrectAttrID
                    AcquireColorCorrectControl.Checked = (m_CaptAttrs(m_AcquireColorCorrectAttrID).Value <> 0)

                Case Is = m_BayerModeAttrID
                    BayerModeControl.SelectedIndex = m_CaptAttrs(m_BayerModeAttrID).Value

                Case Is = m_PreviewBayerModeAttrID
                    PreviewBayerModeControl.SelectedIndex = m_CaptAttrs(m_PreviewBayerModeAttrID).Value

                ' For the region attribute, code 13201 reloads the ROI values into the spin boxes.
                ' The other accepted codes re-read its range and spin-box limits instead.
                Case Is = m_WhiteBalRgnAttrID

                    If PropChanged = 13201 Then

                        Call RefreshControls()

                    ElseIf PropChanged = 13207 _
                           OrElse PropChanged = 13205 _
                           OrElse PropChanged = 13215 _
                           OrElse PropChanged = 13217 Then

                        Call Me.SetControlRange(m_CaptAttrs(m_WhiteBalRgnAttrID), False)

                    End If


            End Select
            m_bIgnoreControlEvents = False

        End If

    End Sub

#End Region

#Region "ROI Events"

    ''' <summary>
    ''' The ROI spin boxes show left and top relative to the subregion, so m_SubRegion is added back
    ''' before storing. Changing left or top drags the far edge along to keep the size, unless that
    ''' edge would pass the range maximum; then the edge stays and the size shrinks. Example:
    ''' subregion left 100, left box 20 and width 50 give m_CurValue(0)=120 and m_CurValue(2)=169.
    ''' </summary>
    Private Sub nudROI_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudROIWidth.ValueChanged, nudROITop.ValueChanged, nudROILeft.ValueChanged, nudROIHeight.ValueChanged

        If m_bIgnoreControlEvents Then Exit Sub

        If sender Is Me.nudROILeft Then

            m_CurValue(0) = CInt(Me.nudROILeft.Value) + m_SubRegion(0)
            If m_CurValue(0) + Me.nudROIWidth.Value - 1 <= m_ControlRange(2).max Then m_CurValue(2) = CInt(m_CurValue(0) + Me.nudROIWidth.Value - 1)

        ElseIf sender Is Me.nudROITop Then

            m_CurValue(1) = CInt(Me.nudROITop.Value) + m_SubRegion(1)
            If m_CurValue(1) + Me.nudROIHeight.Value - 1 <= m_ControlRange(3).max Then m_CurValue(3) = CInt(m_CurValue(1) + Me.nudROIHeight.Value - 1)

        ElseIf sender Is Me.nudROIWidth Then

            ' Width and height are inclusive counts: width 50 starting at 120 puts the right edge
            ' at 169. The new edge is not checked against the range here; the spin box Maximum set
            ' by SetControlRange is the only limit.
            m_CurValue(2) = CInt(m_CurValue(0) + Me.nudROIWidth.Value - 1)

        ElseIf sender Is Me.nudROIHeight Then

            m_CurValue(3) = CInt(m_CurValue(1) + Me.nudROIHeight.Value - 1)

        End If

        ' Stop then Start restarts the countdown on every change, instead of letting an earlier
        ' start run out.
        WaitTimer.Stop()
        WaitTimer.Start()

    End Sub

#End Region

#Region "Controls related"

    ''' <summary>
    ''' Creates each option control on the first call that finds its attribute supported, and reuses
    ''' it on later calls. It then stacks every supported control from the top using the running
    ''' nBaseHeight, and finally sizes the panel to fit. Handlers are attached only when a control
    ''' is created, so repeated calls do not subscribe twice.
    ''' </summary>
    Private Sub InitControls()

        Dim bAddingWBControls As Boolean = False
        Dim nBaseHeight As Integer = 0
        Dim i As Integer


        ' CaptDevice_AttributeChanged also checks this flag, so notifications raised while the
        ' controls are being loaded are dropped.
        If m_bInitingControls Then Exit Sub
        m_bInitingControls = True

        ' Paired with the ResumeLayout call after the height is set, so the stacked controls are
        ' laid out once, not after every move.
        Me.SuspendLayout()

#Region "ColorFilter"

        If m_CaptAttrs.IsSupported("ColorFilter") = McTriState.mcTriStateTrue Then

            If ColorFilterControl Is Nothing Then

                ColorFilterControl = New CheckBoxX

                ColorFilterControl.Name = "ColorFilterControl"
                ' Style is set by its numeric enum value, the same value every DotNetBar control
                ' in this panel uses.
                ColorFilterControl.Style = CType(4, DevComponents.DotNetBar.eDotNetBarStyle)
                ColorFilterControl.Text = My.Resources.sColorFilter

                m_ColorFilterAttrID = CType(m_CaptAttrs("ColorFilter"), IMcCaptDevAttribute2).AttrID
                ColorFilterControl.Tag = m_ColorFilterAttrID
                Me.Controls.Add(ColorFilterControl)

                ColorFilterControl.Size = New System.Drawing.Size(120, 23)
                ColorFilterControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top

                AddHandler ColorFilterControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If

            ' Location is set on every call, so the filter check box always takes the top slot at
            ' y 0.
            ColorFilterControl.Location = New Point(3, nBaseHeight)

            If CBool(m_CaptAttrs("ColorFilter").Value = 0) Then
                ColorFilterControl.Checked = False
            Else
                ColorFilterControl.Checked = True
            End If

            ' nBaseHeight is the next free y position; each placed option adds its own height and
            ' bottom margin to it.
            nBaseHeight += ColorFilterControl.Height + ColorFilterControl.Margin.Bottom

            Call SetSuperToolTip(ColorFilterControl, _
                                 My.Resources.sColorFilter, _
                                 Nothing, _
                                 My.Resources.SuperToolTips.sColorFilterInfo, _
                                 Nothing)

        End If

#End Region

#Region "ColorWheel"

        ' The label and combo are created together, and bAddingWBControls records whether they are
        ' new so they are added to Controls only once.
        If m_CaptAttrs.IsSupported("ColorWheel") = McTriState.mcTriStateTrue Then

            If ColorWheelControl Is Nothing Then

                ColorWheelLabel = New DevComponents.DotNetBar.LabelX
                ColorWheelLabel.Size = New System.Drawing.Size(100, 21)
                ColorWheelLabel.Name = "ColorWheelLabel"

                ColorWheelControl = New ComboBoxEx
                ColorWheelControl.DisplayMember = "Text"
                ColorWheelControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
                ColorWheelControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                ColorWheelControl.Style = CType(4, DevComponents.DotNetBar.eDotNetBarStyle)
                ColorWheelControl.FormattingEnabled = True
                ColorWheelControl.Name = "ColorWheelControl"
                ColorWheelControl.Size = New System.Drawing.Size(188, 21)
                ColorWheelControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
                m_ColorWheelAttrID = CType(m_CaptAttrs("ColorWheel"), IMcCaptDevAttribute2).AttrID
                ColorWheelControl.Tag = m_ColorWheelAttrID

                bAddingWBControls = True

            Else

                bAddingWBControls = False
            End If

            ' The item list is rebuilt on every call, one ComboItem per value from Min to Max,
            ' with TableDesc as its text and the value as its Tag. Only values 0 to 7 produce
            ' items. For example, Min 0 and Max 2 give three items, and SelectedIndex is then set
            ' directly from the attribute value.
            ColorWheelControl.Items.Clear()

            For i = m_CaptAttrs("ColorWheel").Min To m_CaptAttrs("ColorWheel").Max

                Select Case i

                    Case Is = 0
                        ColorWheelComboItem0 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem0.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelComboItem0.Tag = 0
                        ColorWheelControl.Items.Add(ColorWheelComboItem0)

                    Case Is = 1
                        ColorWheelComboItem1 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem1.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelComboItem1.Tag = 1
                        ColorWheelControl.Items.Add(ColorWheelComboItem1)

                    Case Is = 2
                        ColorWheelComboItem2 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem2.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelComboItem2.Tag = 2
                        ColorWheelControl.Items.Add(ColorWheelComboItem2)

                    Case Is = 3
                        ColorWheelComboItem3 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem3.Tag = 3
                        ColorWheelComboItem3.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelControl.Items.Add(ColorWheelComboItem3)

                    Case Is = 4
                        ColorWheelComboItem4 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem4.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelComboItem4.Tag = 4
                        ColorWheelControl.Items.Add(ColorWheelComboItem4)

                    Case Is = 5
                        ColorWheelComboItem5 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem5.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelComboItem5.Tag = 5
                        ColorWheelControl.Items.Add(ColorWheelComboItem5)

                    Case Is = 6
                        ColorWheelComboItem6 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem6.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelComboItem6.Tag = 6
                        ColorWheelControl.Items.Add(ColorWheelComboItem6)

                    Case Is = 7
                        ColorWheelComboItem7 = New DevComponents.Editors.ComboItem
                        ColorWheelComboItem7.Tag = 7
                        ColorWheelComboItem7.Text = m_CaptAttrs("ColorWheel").TableDesc(i)
                        ColorWheelControl.Items.Add(ColorWheelComboItem7)
                End Select

            Next i

            ' The label and the handler are added only together with a newly created combo; later
            ' calls only move the combo and reselect its item.
            If bAddingWBControls Then
                Me.Controls.Add(ColorWheelControl)
                Me.Controls.Add(ColorWheelLabel)

                ColorWheelLabel.Location = New System.Drawing.Point(3, nBaseHeight + 3)
                ColorWheelLabel.Text = My.Resources.sColorWheel
                AddHandler ColorWheelControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged

            End If

            ColorWheelControl.Location = New System.Drawing.Point(109, nBaseHeight + 3)
            ColorWheelControl.SelectedIndex = m_CaptAttrs("ColorWheel").Value
            nBaseHeight += ColorWheelControl.Height + ColorWheelControl.Margin.Bottom

            Call SetSuperToolTip(ColorWheelControl, _
                                 My.Resources.sColorWheel, _
                                 Nothing, _
                                 My.Resources.SuperToolTips.sColorWheelInfo, _
                                 Nothing)

        End If

#End Region

#Region "AutoWhitebal"
        ' Each slider group is created once. Initialize decides on every call whether the channel
        ' can be shown; on False the field is cleared, so later code and RefreshControls skip that
        ' channel.
        If Me.WBRedControl Is Nothing Then
            Me.WBRedControl = New ctlCaptSliderGroup
            bAddingWBControls = True

        Else
            bAddingWBControls = False
        End If

        ' All three groups are bound to the same white balance attribute ID and differ only in
        ' ColorChannel, icon and label text.
        If Me.WBRedControl.Initialize(m_App, _
                                      m_CaptControls, _
                                      m_Capture, _
                                      m_CaptDevice, _
                                      m_CaptAttrs, _
                                      m_WhiteBalAttrID, _
                                      False, _
                                      "Double", _
                                      ColorChannel.Red, _
                                      My.Resources.Red_12, _
                                      False, _
                                      True) Then

            If bAddingWBControls Then
                Me.Controls.Add(Me.WBRedControl)
                ' Width is copied from the panel only when the group is new; after that the
                ' Left/Right anchor keeps it in step with the panel.
                Me.WBRedControl.Width = Me.Width
                Me.WBRedControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
                Me.WBRedControl.sldControl.Text = My.Resources.sRed

            End If

            Me.WBRedControl.Location = New System.Drawing.Point(0, nBaseHeight)

            ' Space is reserved only when IsSupported for the white balance attribute is nonzero;
            ' otherwise the next option starts at the same y.
            If m_CaptAttrs.IsSupported(m_WhiteBalAttrID) Then nBaseHeight += Me.WBRedControl.Height

            Call SetSuperToolTip(Me.WBRedControl.sldControl, _
                                 My.Resources.sRed, _
                                 My.Resources.Red_12, _
                                 My.Resources.SuperToolTips.sWBRedInfo, _
                                 Nothing)

            Call SetSuperToolTip(Me.WBRedControl.nudControl, _
                                 My.Resources.sRed, _
                                 My.Resources.Red_12, _
                                 My.Resources.SuperToolTips.sWBRedInfo, _
                                 Nothing)

        Else

            ' A group that fails Initialize is dropped here, and the next InitControls call
            ' creates a new one and tries again.
            Me.WBRedControl = Nothing

        End If

        If Me.WBGreenControl Is Nothing Then
            Me.WBGreenControl = New ctlCaptSliderGroup
            bAddingWBControls = True
        Else
            bAddingWBControls = False
        End If

        If Me.WBGreenControl.Initialize(m_App, _
                                        m_CaptControls, _
                                        m_Capture, _
                                        Me.m_CaptDevice, _
                                        m_CaptAttrs, _
                                        m_WhiteBalAttrID, _
                                        False, _
                                        "Double", _
                                        ColorChannel.Green, _
                                        My.Resources.Green_12, _
                                        False, _
                                        True) Then

            If bAddingWBControls Then

                Me.Controls.Add(Me.WBGreenControl)
                Me.WBGreenControl.Width = Me.Width
                Me.WBGreenControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
                Me.WBGreenControl.sldControl.Text = My.Resources.sGreen

            End If

            Me.WBGreenControl.Location = New System.Drawing.Point(0, nBaseHeight)

            If m_CaptAttrs.IsSupported(m_WhiteBalAttrID) Then nBaseHeight += Me.WBGreenControl.Height

            Call SetSuperToolTip(Me.WBGreenControl.sldControl, _
                                 My.Resources.sGreen, _
                                 My.Resources.Green_12, _
                                 My.Resources.SuperToolTips.sWBGreenInfo, _
                                 Nothing)

            Call SetSuperToolTip(Me.WBGreenControl.nudControl, _
                                 My.Resources.sGreen, _
                                 My.Resources.Green_12, _
                                 My.Resources.SuperToolTips.sWBGreenInfo, _
                                 Nothing)

        Else

            Me.WBGreenControl = Nothing

        End If

        If Me.WBBlueControl Is Nothing Then
            Me.WBBlueControl = New ctlCaptSliderGroup
            bAddingWBControls = True
        Else
            bAddingWBControls = False
        End If

        If Me.WBBlueControl.Initialize(m_App, _
                                       m_CaptControls, _
                                       m_Capture, _
                                       Me.m_CaptDevice, _
                                       m_CaptAttrs, _
                                       m_WhiteBalAttrID, _
                                       False, _
                                       "Double", _
                                       ColorChannel.Blue, _
                                       My.Resources.Blue_12, _
                                       False, _
                                       True) Then

            If bAddingWBControls Then

                Me.Controls.Add(Me.WBBlueControl)
                Me.WBBlueControl.Width = Me.Width
                Me.WBBlueControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
                Me.WBBlueControl.sldControl.Text = My.Resources.sBlue

            End If

            Me.WBBlueControl.Location = New System.Drawing.Point(0, nBaseHeight)


            ' Only the blue group adds its bottom margin, so one margin separates the three
            ' sliders from the options below.
            If m_CaptAttrs.IsSupported(m_WhiteBalAttrID) Then nBaseHeight += Me.WBBlueControl.Height + Me.WBBlueControl.Margin.Bottom

            Call SetSuperToolTip(Me.WBBlueControl.sldControl, _
                                 My.Resources.sBlue, _
                                 My.Resources.Blue_12, _
                                 My.Resources.SuperToolTips.sWBBlueInfo, _
                                 Nothing)

            Call SetSuperToolTip(Me.WBBlueControl.nudControl, _
                                 My.Resources.sBlue, _
                                 My.Resources.Blue_12, _
                                 My.Resources.SuperToolTips.sWBBlueInfo, _
                                 Nothing)

        Else

            Me.WBBlueControl = Nothing

        End If

#End Region

#Region "PreviewColorCorrection"
        ' This block places itself after the sliders, so its y depends on how many slider groups
        ' reserved space above.
        If m_CaptAttrs.IsSupported("Preview Color Correction") = McTriState.mcTriStateTrue Then

            If PreviewColorCorrectControl Is Nothing Then

                PreviewColorCorrectControl = New CheckBoxX

                PreviewColorCorrectControl.Name = "PreviewColorCorrectControl"
                PreviewColorCorrectControl.Style = CType(4, DevComponents.DotNetBar.eDotNetBarStyle)
                PreviewColorCorrectControl.Text = My.Resources.sPreviewColorCorrection

                m_PreviewColorCorrectAttrID = CType(m_CaptAttrs("Preview Color Correction"), IMcCaptDevAttribute2).AttrID
                PreviewColorCorrectControl.Tag = m_PreviewColorCorrectAttrID
                Me.Controls.Add(PreviewColorCorrectControl)

                PreviewColorCorrectControl.Size = New System.Drawing.Size(294, 23)
                PreviewColorCorrectControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top

                AddHandler PreviewColorCorrectControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
            End If

            ' This option adds its top margin before placing itself, which leaves a gap after the
            ' slider block.
            nBaseHeight += Me.PreviewColorCorrectControl.Margin.Top
            PreviewColorCorrectControl.Location = New Point(3, nBaseHeight)
            If CBool(m_CaptAttrs("Preview Color Correction").Value = 0) Then
                PreviewColorCorrectControl.Checked = False
            Else
                PreviewColorCorrectControl.Checked = True
            End If
            nBaseHeight += PreviewColorCorrectControl.Height + PreviewColorCorrectControl.Margin.Bottom

            Call SetSuperToolTip(PreviewColorCorrectControl, _
                                 My.Resources.sPreviewColorCorrection, _
                                 Nothing, _
                                 My.Resources.SuperToolTips.sPreviewColorCorrectionInfo, _
                                 Nothing)

        End If
#End Region

#Region "AcquireColorCorrection"
        If m_CaptAttrs.IsSupported("Acquire Color Correction") = McTriState.mcTriStateTrue Then

            If AcquireColorCorrectControl Is Nothing Then

                AcquireColorCorrectControl = New CheckBoxX

                AcquireColorCorrectControl.Name = "AcquireColorCorrectControl"
                AcquireColorCorrectControl.Style = CType(4, DevComponents.DotNetBar.eDotNetBarStyle)
                AcquireColorCorrectControl.Text = My.Resources.sAcquireColorCorrection

                m_AcquireColorCorrectAttrID = CType(m_CaptAttrs("Acquire Color Correction"), IMcCaptDevAttribute2).AttrID
                AcquireColorCorrectControl.Tag = m_AcquireColorCorrectAttrID
                Me.Controls.Add(AcquireColorCorrectControl)

                AcquireColorCorrectControl.Size = New System.Drawing.Size(294, 23)
                AcquireColorCorrectControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top

                AddHandler AcquireColorCorrectControl.CheckedChanged, AddressOf Me.CheckBoxXControl_CheckedChanged
            End If

            ' Acquire colour correction goes directly under preview colour correction and does not
            ' add a top margin of its own.
            AcquireColorCorrectControl.Location = New Point(3, nBaseHeight)
            If CBool(m_CaptAttrs("Acquire Color Correction").Value = 0) Then
                AcquireColorCorrectControl.Checked = False
            Else
                AcquireColorCorrectControl.Checked = True
            End If
            nBaseHeight += AcquireColorCorrectControl.Height + AcquireColorCorrectControl.Margin.Bottom

            Call SetSuperToolTip(AcquireColorCorrectControl, _
                                 My.Resources.sAcquireColorCorrection, _
                                 Nothing, _
                                 My.Resources.SuperToolTips.sAcquireColorCorrectionInfo, _
                                 Nothing)

        End If
#End Region

#Region "PreviewBayerMode"
        ' Preview Bayer mode is laid out before Bayer mode. Both lists hold at most four items,
        ' for values 0 to 3.
        If m_CaptAttrs.IsSupported("PrvBayerMode") = McTriState.mcTriStateTrue Then

            If PreviewBayerModeControl Is Nothing Then

                PreviewBayerModeLabel = New DevComponents.DotNetBar.LabelX
                PreviewBayerModeLabel.Size = New System.Drawing.Size(100, 21)
                PreviewBayerModeLabel.Name = "PreviewBayerModeLabel"

                PreviewBayerModeControl = New ComboBoxEx
                PreviewBayerModeControl.DisplayMember = "Text"
                PreviewBayerModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
                PreviewBayerModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                PreviewBayerModeControl.Style = CType(4, DevComponents.DotNetBar.eDotNetBarStyle)
                PreviewBayerModeControl.FormattingEnabled = True
                PreviewBayerModeControl.Name = "PreviewBayerModeControl"
                PreviewBayerModeControl.Size = New System.Drawing.Size(188, 21)
                PreviewBayerModeControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
                m_PreviewBayerModeAttrID = CType(m_CaptAttrs("PrvBayerMode"), IMcCaptDevAttribute2).AttrID
                PreviewBayerModeControl.Tag = m_PreviewBayerModeAttrID

                bAddingWBControls = True

            Else

                bAddingWBControls = False
            End If

            ' Same rebuild rule as the colour wheel: items follow Min to Max, and SelectedIndex
            ' below is the raw attribute value.
            PreviewBayerModeControl.Items.Clear()
            For i = m_CaptAttrs("PrvBayerMode").Min To m_CaptAttrs("PrvBayerMode").Max

                Select Case i

                    Case Is = 0
                        PreviewBayerModeComboItem0 = New DevComponents.Editors.ComboItem
                        PreviewBayerModeComboItem0.Text = m_CaptAttrs("PrvBayerMode").TableDesc(i)
                        PreviewBayerModeComboItem0.Tag = 0
                        PreviewBayerModeControl.Items.Add(PreviewBayerModeComboItem0)

                    Case Is = 1
                        PreviewBayerModeComboItem1 = New DevComponents.Editors.ComboItem
                        PreviewBayerModeComboItem1.Text = m_CaptAttrs("PrvBayerMode").TableDesc(i)
                        PreviewBayerModeComboItem1.Tag = 1
                        PreviewBayerModeControl.Items.Add(PreviewBayerModeComboItem1)

                    Case Is = 2
                        PreviewBayerModeComboItem2 = New DevComponents.Editors.ComboItem
                        PreviewBayerModeComboItem2.Text = m_CaptAttrs("PrvBayerMode").TableDesc(i)
                        PreviewBayerModeComboItem2.Tag = 2
                        PreviewBayerModeControl.Items.Add(PreviewBayerModeComboItem2)

                    Case Is = 3
                        PreviewBayerModeComboItem3 = New DevComponents.Editors.ComboItem
                        PreviewBayerModeComboItem3.Tag = 3
                        PreviewBayerModeComboItem3.Text = m_CaptAttrs("PrvBayerMode").TableDesc(i)
                        PreviewBayerModeControl.Items.Add(PreviewBayerModeComboItem3)
                End Select

            Next i

            If bAddingWBControls Then
                Me.Controls.Add(PreviewBayerModeControl)
                Me.Controls.Add(PreviewBayerModeLabel)
                ' For both Bayer combos the combo is positioned only when it is created, while the
                ' label is repositioned on every call.
                PreviewBayerModeControl.Location = New System.Drawing.Point(109, nBaseHeight + 3)
                PreviewBayerModeLabel.Text = My.Resources.sPreviewBayerMode
                AddHandler PreviewBayerModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged

            End If

            PreviewBayerModeLabel.Location = New System.Drawing.Point(3, nBaseHeight + 3)
            ' CInt turns the late-bound Value into an index for SelectedIndex.
            PreviewBayerModeControl.SelectedIndex = CInt(m_CaptAttrs("PrvBayerMode").Value)
            nBaseHeight += PreviewBayerModeControl.Height + PreviewBayerModeControl.Margin.Bottom

            Call SetSuperToolTip(PreviewBayerModeControl, _
                                 My.Resources.sPreviewBayerMode, _
                                 Nothing, _
                                 My.Resources.SuperToolTips.sPreviewBayerModeInfo, _
                                 Nothing)

        End If
#End Region


#Region "Bayermode"
        If m_CaptAttrs.IsSupported("BayerMode") = McTriState.mcTriStateTrue Then

            If BayerModeControl Is Nothing Then

                BayerModeLabel = New DevComponents.DotNetBar.LabelX
                BayerModeLabel.Size = New System.Drawing.Size(100, 21)
                BayerModeLabel.Name = "BayerModeLabel"

                BayerModeControl = New ComboBoxEx
                BayerModeControl.DisplayMember = "Text"
                BayerModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
                BayerModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                BayerModeControl.Style = CType(4, DevComponents.DotNetBar.eDotNetBarStyle)
                BayerModeControl.FormattingEnabled = True
                BayerModeControl.Name = "BayerModeControl"
                BayerModeControl.Size = New System.Drawing.Size(188, 21)
                BayerModeControl.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
                m_BayerModeAttrID = CType(m_CaptAttrs("BayerMode"), IMcCaptDevAttribute2).AttrID
                BayerModeControl.Tag = m_BayerModeAttrID

                bAddingWBControls = True

            Else

                bAddingWBControls = False
            End If

            BayerModeControl.Items.Clear()
            For i = m_CaptAttrs("BayerMode").Min To m_CaptAttrs("BayerMode").Max

                Select Case i

                    Case Is = 0
                        BayerModeComboItem0 = New DevComponents.Editors.ComboItem
                        BayerModeComboItem0.Text = m_CaptAttrs("BayerMode").TableDesc(i)
                        BayerModeComboItem0.Tag = 0
                        BayerModeControl.Items.Add(BayerModeComboItem0)

                    Case Is = 1
                        BayerModeComboItem1 = New DevComponents.Editors.ComboItem
                        BayerModeComboItem1.Text = m_CaptAttrs("BayerMode").TableDesc(i)
                        BayerModeComboItem1.Tag = 1
                        BayerModeControl.Items.Add(BayerModeComboItem1)

                    Case Is = 2
                        BayerModeComboItem2 = New DevComponents.Editors.ComboItem
                        BayerModeComboItem2.Text = m_CaptAttrs("BayerMode").TableDesc(i)
                        BayerModeComboItem2.Tag = 2
                        BayerModeControl.Items.Add(BayerModeComboItem2)

                    Case Is = 3
                        BayerModeComboItem3 = New DevComponents.Editors.ComboItem
                        BayerModeComboItem3.Tag = 3
                        BayerModeComboItem3.Text = m_CaptAttrs("BayerMode").TableDesc(i)
                        BayerModeControl.Items.Add(BayerModeComboItem3)
                End Select

            Next i

            If bAddingWBControls Then
                Me.Controls.Add(BayerModeControl)
                Me.Controls.Add(BayerModeLabel)
                BayerModeControl.Location = New System.Drawing.Point(109, nBaseHeight + 3)
                BayerModeLabel.Text = My.Resources.sBayerMode
                AddHandler BayerModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged

            End If

            BayerModeLabel.Location = New System.Drawing.Point(3, nBaseHeight + 3)
            BayerModeControl.SelectedIndex = CType(m_CaptAttrs("BayerMode").Value, Integer)
            nBaseHeight += BayerModeControl.Height + BayerModeControl.Margin.Bottom

            Call SetSuperToolTip(BayerModeControl, _
                                 My.Resources.sBayerMode, _
                                 Nothing, _
                                 My.Resources.SuperToolTips.sBayerModeInfo, _
                                 Nothing)

        End If
#End Region

        ' The ROI table and the Set ROI button appear only when the region attribute is supported.
        ' Its range is re-read here so the spin-box limits are in place before RefreshControls
        ' loads values into them.
        If m_CaptAttrs.IsSupported(m_WhiteBalRgnAttrID) = McTriState.mcTriStateTrue Then

            tlPanel.Visible = True
            Me.ButtonXSetROI.Visible = True
            Call SetControlRange(m_CaptAttrs(m_WhiteBalRgnAttrID), False)
        Else
            tlPanel.Visible = False
            Me.ButtonXSetROI.Visible = False
        End If

        ' Requires this panel to sit two levels inside a McCapturePanel; any other parent chain
        ' makes the CType throw InvalidCastException.
        CType(Me.Parent.Parent, McCapturePanel).bxWhiteBal.Text = My.Resources.cCaptColorPanelTitle

        ' Must run before the height calculation, because the branch below tests
        ' btnCalculateWB.Visible, which RefreshControls sets.
        Call RefreshControls()

        If m_CaptAttrs.IsSupported(m_WhiteBalRgnAttrID) = McTriState.mcTriStateTrue Then
            ' Example: nBaseHeight 150, tlPanel 60 high with top margin 3, and a button 23 high
            ' with margins 3 and 3 give 150 + 3 + 60 + 3 + 23 + 3 + 5 = 247.
            Me.Height = nBaseHeight + Me.tlPanel.Margin.Top + Me.tlPanel.Height + Me.btnCalculateWB.Margin.Top + Me.btnCalculateWB.Height + Me.btnCalculateWB.Margin.Bottom + 5

        Else
            ' Without a region, the panel ends after the calculate button when it is shown, and
            ' otherwise after the reset button.
            If btnCalculateWB.Visible Then
                Me.Height = nBaseHeight + btnCalculateWB.Margin.Top + btnCalculateWB.Height + btnCalculateWB.Margin.Bottom + 5
            Else
                Me.Height = nBaseHeight + btnReset.Height + Me.btnReset.Margin.Bottom + 5
            End If

        End If

        Me.ResumeLayout()

        'superTooltips
        Call SetSuperToolTip(Me.btnReset, _
                             My.Resources.SuperToolTips.sResetDefault, _
                             Nothing, _
                             My.Resources.SuperToolTips.sResetDefaultInfo, _
                             Nothing)

        ' All four ROI spin boxes share one tooltip title and one text.
        Call SetSuperToolTip(Me.nudROILeft, _
                             My.Resources.SuperToolTips.sROICoordinates, _
                             Nothing, _
                             My.Resources.SuperToolTips.sROICoordinatesInfo, _
                             Nothing)

        Call SetSuperToolTip(Me.nudROITop, _
                             My.Resources.SuperToolTips.sROICoordinates, _
                             Nothing, _
                             My.Resources.SuperToolTips.sROICoordinatesInfo, _
                             Nothing)

        Call SetSuperToolTip(Me.nudROIWidth, _
                             My.Resources.SuperToolTips.sROICoordinates, _
                             Nothing, _
                             My.Resources.SuperToolTips.sROICoordinatesInfo, _
                             Nothing)

        Call SetSuperToolTip(Me.nudROIHeight, _
                             My.Resources.SuperToolTips.sROICoordinates, _
                             Nothing, _
                             My.Resources.SuperToolTips.sROICoordinatesInfo, _
                             Nothing)

        Call SetSuperToolTip(Me.ButtonXSetROI, _
                    My.Resources.SuperToolTips.sSetWBROI, _
                    Nothing, _
                    My.Resources.SuperToolTips.sSetWBROIInfo, _
                    Nothing)

        Call SetSuperToolTip(Me.btnCalculateWB, _
                    My.Resources.SuperToolTips.sAutoWhiteBalance, _
                    Nothing, _
                    My.Resources.SuperToolTips.sAutoWhiteBalanceInfo, _
                    Nothing)

        ' Cleared only after every control and tooltip is set, so notifications stay blocked for
        ' the whole rebuild.
        m_bInitingControls = False

    End Sub

    ''' <summary>
    ''' Reads the four-coordinate range of the region attribute into m_ControlRange, using the
    ''' preview range when bPreview is set. It corrects bad steps and defaults, refreshes
    ''' m_SubRegion, and then sets the spin-box limits relative to the subregion.
    ''' </summary>
    Private Sub SetControlRange(ByVal CaptAttr As McCaptDevAttribute, _
                                ByVal bPreview As Boolean)

        Dim nAttr As mcCaptAttrIDs

        Dim vMin As Object = Nothing
        Dim vMax As Object = Nothing
        Dim nStep As Object = Nothing
        Dim vDef As Object = Nothing

        Dim vTableMin As Object = Nothing
        Dim vTableMax As Object = Nothing
        Dim vTableDef As Object = Nothing
        Dim vSubrgFlags As Integer


        ' With no attribute, a one-based range is built from m_SubRegion; for example,
        ' m_SubRegion(2)=639 makes the left and width ranges run from 1 to 640. The method returns
        ' before touching the spin boxes, so they keep their old limits.
        If CaptAttr Is Nothing Then
            m_ControlRange(0).min = 1
            m_ControlRange(0).max = Me.m_SubRegion(2) + 1
            m_ControlRange(0).inc = 1
            m_ControlRange(0).def = 1

            m_ControlRange(1).min = 1
            m_ControlRange(1).max = Me.m_SubRegion(3) + 1
            m_ControlRange(1).inc = 1
            m_ControlRange(1).def = 1

            m_ControlRange(2).min = 1
            m_ControlRange(2).max = Me.m_SubRegion(2) + 1
            m_ControlRange(2).inc = 1
            m_ControlRange(2).def = Me.m_SubRegion(2) + 1

            m_ControlRange(3).min = 1
            m_ControlRange(3).max = Me.m_SubRegion(3) + 1
            m_ControlRange(3).inc = 1
            m_ControlRange(3).def = Me.m_SubRegion(3) + 1

            Exit Sub
        End If

        nAttr = CType(CaptAttr, IMcCaptDevAttribute2).AttrID

        ' Min, max and default come back as four-element arrays indexed like m_CurValue, and a
        ' single step value serves all four coordinates.
        If bPreview Then
            CType(CaptAttr, IMcCaptDevAttribute2).GetPvwRangeExp(vMin, _
                                                                 vMax, _
                                                                 nStep, _
                                                                 vDef, _
                                                                 vTableMin, _
                                                                 vTableMax, _
                                                                 vSubrgFlags)
        Else
            CType(CaptAttr, IMcCaptDevAttribute2).GetRangeExp(vMin, _
                                                              vMax, _
                                                              nStep, _
                                                              vDef, _
                                                              vTableMin, _
                                                              vTableMax, _
                                                              vSubrgFlags)
        End If

        ' Each element is copied in turn. If Err.Number is nonzero after a copy, the error is
        ' shown and the method returns, leaving later entries and the spin-box limits unchanged.
        m_ControlRange(0).min = vMin(0)
        If Err.Number <> 0 Then

            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Min(0) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(1).min = vMin(1)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Min(1) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(2).min = vMin(2)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Min(2) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(3).min = vMin(3)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Min(3) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        'max
        m_ControlRange(0).max = vMax(0)
        If Err.Number <> 0 Then

            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Max(0) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(1).max = vMax(1)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Max(1) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(2).max = vMax(2)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Max(2) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(3).max = vMax(3)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Max(3) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        'step
        m_ControlRange(0).inc = CType(nStep, Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(1).inc = CType(nStep, Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(2).inc = CType(nStep, Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(3).inc = CType(nStep, Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Step - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        'default
        m_ControlRange(0).def = CType(vDef(0), Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Default(0) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(1).def = CType(vDef(1), Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Default(1) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(2).def = CType(vDef(2), Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Default(2) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        m_ControlRange(3).def = CType(vDef(3), Double)
        If Err.Number <> 0 Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".GetRangeExp.Default(3) - Wrong data type", Err, "ctlCaptWhiteBal")
            Exit Sub
        End If

        ' A zero step, or a step larger than the maximum, is reported and replaced by 1, so the
        ' spin boxes get a nonzero Increment.
        If m_ControlRange(0).inc = 0 Or m_ControlRange(0).inc > m_ControlRange(0).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Step = 0 or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(0).inc = 1
        End If

        If m_ControlRange(1).inc = 0 Or m_ControlRange(1).inc > m_ControlRange(1).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Step = 0 or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(1).inc = 1
        End If

        If m_ControlRange(2).inc = 0 Or m_ControlRange(2).inc > m_ControlRange(2).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Step = 0 or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(2).inc = 1
        End If

        If m_ControlRange(3).inc = 0 Or m_ControlRange(3).inc > m_ControlRange(3).max Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Step = 0 or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(3).inc = 1
        End If

        ' A default outside min..max is reported and reset to the minimum; for example, default
        ' 2000 with range 0..1599 becomes 0.
        If m_ControlRange(0).def > m_ControlRange(0).max Or m_ControlRange(0).def < m_ControlRange(0).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Default < .Min or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(0).def = m_ControlRange(0).min
        End If

        If m_ControlRange(1).def > m_ControlRange(1).max Or m_ControlRange(1).def < m_ControlRange(1).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Default < .Min or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(1).def = m_ControlRange(1).min
        End If

        If m_ControlRange(2).def > m_ControlRange(2).max Or m_ControlRange(2).def < m_ControlRange(2).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Default < .Min or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(2).def = m_ControlRange(2).min
        End If

        If m_ControlRange(3).def > m_ControlRange(3).max Or m_ControlRange(3).def < m_ControlRange(3).min Then
            m_App.ShowError("McCaptureDevice::Attributes!" & CStr(nAttr) & ".Default < .Min or > .Max", Err, "McDlgCaptExposure")
            m_ControlRange(3).def = m_ControlRange(3).min
        End If

        'SubRegion
        If m_CaptAttrs.IsSupported(CType(48, mcCaptAttrIDs)) Then
            m_SubRegion = CType(m_CaptAttrs(CType(48, mcCaptAttrIDs)).Value, Integer())
        Else
            m_SubRegion(0) = CInt(m_ControlRange(0).min)
            m_SubRegion(1) = CInt(m_ControlRange(1).min)
            m_SubRegion(2) = CInt(m_ControlRange(2).max)
            m_SubRegion(3) = CInt(m_ControlRange(3).max)
        End If

        ' The limits are set under m_bIgnoreControlEvents because changing Minimum or Maximum can
        ' clamp Value and raise ValueChanged.
        m_bIgnoreControlEvents = True
        ' Left and top limits are shifted by the subregion offset: a range of 100..1599 with
        ' offset 100 becomes 0..1499 in the spin box.
        Me.nudROILeft.Minimum = CInt(m_ControlRange(0).min - m_SubRegion(0))
        Me.nudROILeft.Maximum = CInt(m_ControlRange(0).max - m_SubRegion(0))
        Me.nudROILeft.Increment = CInt(m_ControlRange(0).inc)
        Me.nudROITop.Minimum = CInt(m_ControlRange(1).min - m_SubRegion(1))
        Me.nudROITop.Maximum = CInt(m_ControlRange(1).max - m_SubRegion(1))
        Me.nudROITop.Increment = CInt(m_ControlRange(1).inc)
        ' Width and height limits are sizes, not edges. With range(2).max 1599 and subregion left
        ' 0, the width maximum is 1600, and the minimum is raised to MININUM_WB_ROI whenever the
        ' range would allow less.
        Me.nudROIWidth.Minimum = IIf(CInt(m_ControlRange(2).min - m_SubRegion(0)) < MININUM_WB_ROI, MININUM_WB_ROI, CInt(m_ControlRange(2).min - m_SubRegion(0)))
        Me.nudROIWidth.Maximum = CInt(m_ControlRange(2).max - m_SubRegion(0)) + 1
        Me.nudROIWidth.Increment = CInt(m_ControlRange(2).inc)
        Me.nudROIHeight.Minimum = IIf(CInt(m_ControlRange(3).min - m_SubRegion(1)) < MININUM_WB_ROI, MININUM_WB_ROI, CInt(m_ControlRange(3).min - m_SubRegion(1)))
        Me.nudROIHeight.Maximum = CInt(m_ControlRange(3).max - m_SubRegion(1)) + 1
        Me.nudROIHeight.Increment = CInt(m_ControlRange(3).inc)
        m_bIgnoreControlEvents = False

    End Sub

    ''' <summary>
    ''' Pushes the whole m_CurValue array to the region attribute. The ignore flag keeps the
    ''' notification echoed by this write from reloading the controls.
    ''' </summary>
    Private Sub UpdateControls()

        m_bIgnoreCaptAttrEvents = True
        m_CaptAttrs(m_WhiteBalRgnAttrID).Value = m_CurValue
        m_bIgnoreCaptAttrEvents = False

    End Sub

    ''' <summary>
    ''' Shows or hides the white balance and ROI controls. With no white balance command, everything
    ''' is hidden. Otherwise the sliders and the calculate button appear when the colour filter is
    ''' supported and on, or when IsSupported returns 0 for the filter. Slider groups that were
    ''' not created are skipped.
    ''' </summary>
    Private Sub RefreshControls()

        If Not m_CaptAttrs.IsSupported(m_WhiteBalCmdAttrID) = McTriState.mcTriStateTrue Then

            If Not Me.WBRedControl Is Nothing Then Me.WBRedControl.Enabled = False
            If Not Me.WBGreenControl Is Nothing Then Me.WBGreenControl.Enabled = False
            If Not Me.WBBlueControl Is Nothing Then Me.WBBlueControl.Enabled = False


            If Not Me.WBRedControl Is Nothing Then Me.WBRedControl.Visible = False
            If Not Me.WBGreenControl Is Nothing Then Me.WBGreenControl.Visible = False
            If Not Me.WBBlueControl Is Nothing Then Me.WBBlueControl.Visible = False

            Me.btnCalculateWB.Enabled = False

            Me.nudROILeft.Enabled = False
            Me.nudROITop.Enabled = False
            Me.nudROIWidth.Enabled = False
            Me.nudROIHeight.Enabled = False
            Me.ButtonXSetROI.Enabled = False

            Me.nudROILeft.Visible = False
            Me.nudROITop.Visible = False
            Me.nudROIWidth.Visible = False
            Me.nudROIHeight.Visible = False

            Me.btnCalculateWB.Visible = False


            Exit Sub

        End If

        If (m_CaptAttrs.IsSupported(m_ColorFilterAttrID) = McTriState.mcTriStateTrue AndAlso m_CaptAttrs(m_ColorFilterAttrID).Value = 1) _
           OrElse (m_CaptAttrs.IsSupported(m_ColorFilterAttrID) = 0 AndAlso m_CaptAttrs.IsSupported(m_WhiteBalCmdAttrID) = McTriState.mcTriStateTrue) _
        Then
            If Not Me.WBRedControl Is Nothing Then Me.WBRedControl.Enabled = True
            If Not Me.WBGreenControl Is Nothing Then Me.WBGreenControl.Enabled = True
            If Not Me.WBBlueControl Is Nothing Then Me.WBBlueControl.Enabled = True

            If Not Me.WBRedControl Is Nothing Then Me.WBRedControl.Visible = True
            If Not Me.WBGreenControl Is Nothing Then Me.WBGreenControl.Visible = True
            If Not Me.WBBlueControl Is Nothing Then Me.WBBlueControl.Visible = True

            Me.btnCalculateWB.Enabled = True
            Me.btnCalculateWB.Visible = True

        Else
            If Not Me.WBRedControl Is Nothing Then Me.WBRedControl.Enabled = False
            If Not Me.WBGreenControl Is Nothing Then Me.WBGreenControl.Enabled = False
            If Not Me.WBBlueControl Is Nothing Then Me.WBBlueControl.Enabled = False

            If Not Me.WBRedControl Is Nothing Then Me.WBRedControl.Visible = False
            If Not Me.WBGreenControl Is Nothing Then Me.WBGreenControl.Visible = False
            If Not Me.WBBlueControl Is Nothing Then Me.WBBlueControl.Visible = False

            Me.btnCalculateWB.Enabled = False
            Me.btnCalculateWB.Visible = False

        End If

        ' m_CurValue is reloaded from the region attribute here, so an edit still waiting on
        ' WaitTimer is replaced by the device's value. Example: ROI (120, 80, 169, 129) with
        ' subregion offsets 100 and 60 shows left 20, top 20, width 50 and height 50.
        If m_CaptAttrs.IsSupported(m_WhiteBalRgnAttrID) = McTriState.mcTriStateTrue Then

            Dim RoiValue As Object

            RoiValue = m_CaptAttrs(m_WhiteBalRgnAttrID).Value
            m_CurValue(0) = RoiValue(0)
            m_CurValue(1) = RoiValue(1)
            m_CurValue(2) = RoiValue(2)
            m_CurValue(3) = RoiValue(3)

            ' Same subregion refresh as in SetControlRange, so the spin-box offsets match the
            ' values being loaded.
            If m_CaptAttrs.IsSupported(CType(48, mcCaptAttrIDs)) Then
                m_SubRegion = CType(m_CaptAttrs(CType(48, mcCaptAttrIDs)).Value, Integer())
            Else
                m_SubRegion(0) = CInt(m_ControlRange(0).min)
                m_SubRegion(1) = CInt(m_ControlRange(1).min)
                m_SubRegion(2) = CInt(m_ControlRange(2).max)
                m_SubRegion(3) = CInt(m_ControlRange(3).max)
            End If

            ' The spin boxes are loaded under the ignore flag, so loading them neither restarts
            ' WaitTimer nor writes back.
            m_bIgnoreControlEvents = True

            Me.nudROILeft.Value = m_CurValue(0) - m_SubRegion(0)
            Me.nudROITop.Value = m_CurValue(1) - m_SubRegion(1)
            Me.nudROIWidth.Value = m_CurValue(2) - m_CurValue(0) + 1
            Me.nudROIHeight.Value = m_CurValue(3) - m_CurValue(1) + 1

            m_bIgnoreControlEvents = False

            Me.nudROILeft.Enabled = True
            Me.nudROITop.Enabled = True
            Me.nudROIWidth.Enabled = True
            Me.nudROIHeight.Enabled = True
            Me.ButtonXSetROI.Enabled = True

            Me.nudROILeft.Visible = True
            Me.nudROITop.Visible = True
            Me.nudROIWidth.Visible = True
            Me.nudROIHeight.Visible = True
        Else
            Me.nudROILeft.Enabled = False
            Me.nudROITop.Enabled = False
            Me.nudROIWidth.Enabled = False
            Me.nudROIHeight.Enabled = False
            Me.ButtonXSetROI.Enabled = False

            Me.nudROILeft.Visible = False
            Me.nudROITop.Visible = False
            Me.nudROIWidth.Visible = False
            Me.nudROIHeight.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' Has the (Object, EventArgs) shape of an event handler. It writes the pending ROI and then
    ''' stops WaitTimer, so the next write waits for another spin-box change.
    ''' </summary>
    Public Sub ControlsDelayedSet(ByVal myObject As Object, _
                                        ByVal myEventArgs As EventArgs)

        Call Me.UpdateControls()

        WaitTimer.Stop()

    End Sub

#End Region

#Region "ROI related"

    ''' <summary>
    ''' Finds or makes the ROI rectangle on the preview overlay, and does nothing without an
    ''' overlay. If the overlay holds any object, the one at index 1 is cast to McGraphObjRect and
    ''' reused. Otherwise a new rectangle is added, styled and placed from m_CurValue through
    ''' iROIPvwUpdate.
    ''' </summary>
    Private Sub iROICreate(ByVal bShow As Boolean)

        If m_GraphOverlay Is Nothing Then Exit Sub

        ' Clearing first means the lookup below always starts from the overlay's current contents,
        ' never from a rectangle kept from an earlier edit.
        m_GraphOvlyRectObj = Nothing

        If m_GraphOverlay.Count > 0 AndAlso m_GraphOvlyRectObj Is Nothing Then
            Dim vObject As Object = m_GraphOverlay(1)
            If Not vObject Is Nothing Then
                m_GraphOvlyRectObj = CType(vObject, McGraphObjRect)
                vObject = Nothing
            End If
        End If

        If m_GraphOvlyRectObj Is Nothing Then
            m_GraphOvlyRectObj = CType(m_GraphOverlay.Add("McGraphObjRect", 0, True), McGraphObjRect)

            If Not m_GraphOvlyRectObj Is Nothing Then

                Dim nStyle As mcGraphObjStyle
                With m_GraphOvlyRectObj
                    .ZoomWithImage = True

                    ' Grey fill at opacity 50, with a one-pixel black border.
                    .FillColor = RGB(128, 128, 128)
                    .FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleSolid
                    .Opacity = 50

                    .BorderColor = RGB(0, 0, 0)
                    .BorderWidth = 1

                    ' The current style flags are read, corner, dash-dot and handle flags are
                    ' added, the fill flag is removed, and the visible flag is added only when
                    ' bShow. The same Style(-1) property is used for both the read and the later
                    ' write.
                    nStyle = .Style(CType(-1, mcGraphObjStyle))
                    nStyle = nStyle Or mcGraphObjStyle.mcGraphObjStyleCorners Or mcGraphObjStyle.mcGraphObjStyleDashDot Or mcGraphObjStyle.mcGraphObjStyleHandles
                    'set noFill
                    nStyle = nStyle And Not mcGraphObjStyle.mcGraphObjStyleFill
                    If bShow Then nStyle = nStyle Or mcGraphObjStyle.mcGraphObjStyleVisible

                    'init graph rect with preview ROI coords
                    iROIPvwUpdate(True, False, Nothing)

                    ' The rectangle is selected and its style applied after positioning, and
                    ' NotifyCreationComplete comes last.
                    .Selected = True
                    .Style(CType(-1, mcGraphObjStyle)) = nStyle
                    .NotifyCreationComplete()
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts the ROI between full-frame coordinates (m_CurValue) and the overlay rectangle. With
    ''' bToPvw it places the rectangle from m_CurValue, or from vRegion when that is a four-element
    ''' array. Otherwise it reads the rectangle back, clamps it and enforces the minimum size, and
    ''' only with bToAttr stores it in m_CurValue and writes the attribute.
    ''' </summary>
    Private Sub iROIPvwUpdate(ByVal bToPvw As Boolean, _
                              ByVal bToAttr As Boolean, _
                              Optional ByVal vRegion As Object = Nothing)

        If m_GraphOvlyRectObj Is Nothing Then Exit Sub

        Dim nCoords(3) As Integer
        Dim X(3) As Single

        Dim nXBin As Integer
        Dim nYBin As Integer

        ' Binning divides full-frame coordinates on the way to the preview and multiplies them on
        ' the way back.
        Call GetBinningValues(nXBin, nYBin)

        ' Example with 2x2 binning: m_CurValue (100, 80, 899, 679) becomes (50, 40, 450, 340),
        ' because CInt rounds 449.5 and 339.5 to the even neighbour.
        If bToPvw Then

            'vertices in image pixel
            ' -convert from Full to Pvw Coords
            nCoords(0) = CInt(m_CurValue(0) / nXBin)
            nCoords(1) = CInt(m_CurValue(1) / nYBin)
            nCoords(2) = CInt(m_CurValue(2) / nXBin)
            nCoords(3) = CInt(m_CurValue(3) / nYBin)

            ' A caller-supplied vRegion replaces the converted values only when it is an array
            ' with upper bound 3. Its values are then used as they are, without the binning
            ' division.
            If Not vRegion Is Nothing Then
                If IsArray(vRegion) Then
                    If UBound(CType(vRegion, Array)) = 3 Then
                        nCoords(0) = vRegion(0)
                        nCoords(1) = vRegion(1)
                        nCoords(2) = vRegion(2)
                        nCoords(3) = vRegion(3)
                    End If

                End If

            End If

            'force to subregion [0,0,subW,subH]
            nCoords(2) = nCoords(2) - Me.m_SubRegion(0)
            nCoords(3) = nCoords(3) - Me.m_SubRegion(1)
            nCoords(0) = nCoords(0) - Me.m_SubRegion(0)
            nCoords(1) = nCoords(1) - Me.m_SubRegion(1)

            ' When the ROI is at least as large as the binned subregion in both directions, left
            ' and top move in by a quarter of the far coordinate, and the far coordinates move
            ' back by the same amount. Example: subregion (0, 0, 1599, 1199), no binning and a
            ' full ROI give the rectangle (400, 300, 1199, 899).
            If (nCoords(2) - nCoords(0)) >= (Me.m_SubRegion(2) - Me.m_SubRegion(0)) / nXBin AndAlso _
               (nCoords(3) - nCoords(1)) >= (Me.m_SubRegion(3) - Me.m_SubRegion(1)) / nYBin _
            Then
                'Full ROI => Set a Smaller Rect (25% inset)
                nCoords(0) = CInt(nCoords(0) + nCoords(2) / 4)
                nCoords(1) = CInt(nCoords(1) + nCoords(3) / 4)
                nCoords(2) = CInt(nCoords(2) - nCoords(2) / 4)
                nCoords(3) = CInt(nCoords(3) - nCoords(3) / 4)
            End If


            Try
                ' SetPosition sets the near corner and handle 5 receives the far coordinates.
                ' Overlay events are muted meanwhile, and any exception from the overlay is
                ' dropped.
                m_bIgnoreOvlEvents = True
                m_GraphOvlyRectObj.SetPosition(nCoords(0), nCoords(1), False, False)
                m_GraphOvlyRectObj.SetHandle(5, nCoords(2), nCoords(3), False, False)
                m_bIgnoreOvlEvents = False
            Catch ex As System.Exception
            End Try


        Else
            'convert from Pvw Coords to Full Coords

            'coords in screen area [0,0, imageW, imageH]
            m_GraphOvlyRectObj.GetBounds(X(0), X(1), X(2), X(3))
            ' Bounds arrive as Singles and are rounded with CInt; a negative left or top is then
            ' clamped to 0.
            nCoords(0) = CInt(X(0))
            nCoords(1) = CInt(X(1))
            nCoords(2) = CInt(X(2))
            nCoords(3) = CInt(X(3))


            If nCoords(0) < 0 Then
                nCoords(0) = 0
            End If
            If nCoords(1) < 0 Then
                nCoords(1) = 0
            End If

            'check minimum size
            If nCoords(2) - nCoords(0) + 1 < MININUM_WB_ROI Then
                nCoords(2) = CInt(MININUM_WB_ROI + nCoords(0) - 1)
                Try
                    m_bIgnoreOvlEvents = True
                    m_GraphOvlyRectObj.SetPosition(nCoords(0), nCoords(1), False, False)
                    m_GraphOvlyRectObj.SetHandle(5, nCoords(2), nCoords(3), False, False)
                    m_bIgnoreOvlEvents = False
                Catch ex As System.Exception
                End Try
            End If

            If nCoords(3) - nCoords(1) + 1 < MININUM_WB_ROI Then
                nCoords(3) = CInt(MININUM_WB_ROI + nCoords(1) - 1)
                Try
                    m_bIgnoreOvlEvents = True
                    m_GraphOvlyRectObj.SetPosition(nCoords(0), nCoords(1), False, False)
                    m_GraphOvlyRectObj.SetHandle(5, nCoords(2), nCoords(3), False, False)
                    m_bIgnoreOvlEvents = False
                Catch ex As System.Exception
                End Try
            End If

            'to full coords
            nCoords(0) = nCoords(0) + m_SubRegion(0)
            nCoords(1) = nCoords(1) + m_SubRegion(1)
            nCoords(2) = nCoords(2) + m_SubRegion(0)
            nCoords(3) = nCoords(3) + m_SubRegion(1)

            ' m_CurValue and the attribute change only when bToAttr is set. Drag events pass
            ' False, so a drag only corrects the rectangle; the value is stored when
            ' ButtonXSetROI_Click closes the edit. Example: preview (50, 40, 450, 340) with
            ' offsets 0 and 2x2 binning stores (100, 80, 900, 680).
            If bToAttr Then
                m_CurValue(0) = nCoords(0) * nXBin
                m_CurValue(1) = nCoords(1) * nYBin
                m_CurValue(2) = nCoords(2) * nXBin
                m_CurValue(3) = nCoords(3) * nYBin

                ' UpdateControls writes the attribute, and RefreshControls then reloads the spin
                ' boxes from that attribute.
                Call UpdateControls()

                Call RefreshControls()

            End If
        End If


    End Sub

    ''' <summary>
    ''' Drag events only normalise the rectangle, because they pass bToAttr False. Programmatic
    ''' moves are skipped through m_bIgnoreOvlEvents.
    ''' </summary>
    Private Sub m_GraphOverlay_ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj, ByVal Handle As Integer) Handles m_GraphOverlay.ObjectHandleMoved
        If m_bIgnoreOvlEvents Then Exit Sub
        Call iROIPvwUpdate(False, False)
    End Sub

    Private Sub m_GraphOverlay_ObjectMoved(ByVal Overlay As McGraphOverlay, ByVal GraphObject As McGraphObj) Handles m_GraphOverlay.ObjectMoved
        If m_bIgnoreOvlEvents Then Exit Sub
        Call iROIPvwUpdate(False, False)
    End Sub

    ''' <summary>
    ''' Reads the binning factors; both stay 1 when the binning attribute is unsupported or cannot
    ''' be fetched. Flag bit 4 takes the factors from TableValue (row 0 for X, row 1 for Y).
    ''' Otherwise flag bit 2 makes each factor 2 raised to the value, and with neither bit the value
    ''' is the factor itself.
    ''' </summary>
    Private Sub GetBinningValues(ByRef XBin As Integer, ByRef YBin As Integer)
        '*** Get values for vertical and horizontal binning
        Dim bIsTableBased As Boolean
        Dim bIsPower2 As Boolean
        Dim nBaseValue As Integer
        Dim nFlags As QuavoFen.IQL.Capture.mcCaptAttRangeFlags
        Dim cBinningAttr As QuavoFen.IQL.Capture.McCaptDevAttribute
        Dim vTable As Object
        Dim vValue As Object

        XBin = 1
        YBin = 1

        If Not m_CaptAttrs.IsSupported(m_BinningAttrID) = McTriState.mcTriStateTrue Then Exit Sub

        Try
            cBinningAttr = m_CaptAttrs(m_BinningAttrID)
        Catch e As System.Exception
            Exit Sub
        End Try

        nFlags = cBinningAttr.Flags
        vTable = Nothing

        bIsTableBased = False
        nBaseValue = 0
        If nFlags And CType(4, mcCaptAttRangeFlags) Then
            bIsTableBased = True
            vTable = cBinningAttr.TableValue
        ElseIf nFlags And CType(2, mcCaptAttRangeFlags) Then
            nBaseValue = 2
        End If

        bIsPower2 = False
        ' With flag bit 1 set, element 0 of the value drives both axes; otherwise element 0 is X
        ' and element 1 is Y.
        If CType(1, mcCaptAttRangeFlags) And nFlags Then
            bIsPower2 = True
        End If

        vValue = cBinningAttr.Value

        If bIsPower2 Then
            If bIsTableBased Then
                XBin = vTable(0, vValue(0))
                YBin = vTable(1, vValue(0))
            ElseIf nBaseValue Then
                ' Example: with bit 2 set and bit 1 clear, Value (1, 2) gives XBin 2 and YBin 4;
                ' with bit 1 also set, both factors would be 2.
                XBin = nBaseValue ^ vValue(0)
                YBin = nBaseValue ^ vValue(0)
            Else
                XBin = vValue(0)
                YBin = vValue(0)
            End If
        Else
            If bIsTableBased Then
                XBin = vTable(0, vValue(0))
                YBin = vTable(1, vValue(1))
            ElseIf nBaseValue Then
                XBin = nBaseValue ^ vValue(0)
                YBin = nBaseValue ^ vValue(1)
            Else
                XBin = vValue(0)
                YBin = vValue(1)
            End If
        End If
    End Sub

#End Region

#Region "Utility"

    ''' <summary>
    ''' Returns the text after the first " - " in the key, or Nothing when the key has none; for
    ''' example, "Panel - Cam A" gives "Cam A".
    ''' </summary>
    Private Function GetCameraName(ByVal sControlKey As String) As String

        Dim sCamName As String = Nothing
        If sControlKey.Contains(" - ") Then sCamName = sControlKey.Substring(sControlKey.IndexOf(" - ") + 3)

        Return sCamName

    End Function

#End Region

#Region "Overrides for Mdi Classes"

    ''' <summary>
    ''' Drops the references to the capture objects and to every control InitControls may have
    ''' created, including each combo item.
    ''' </summary>
    Private Sub ctlCaptWhiteBal_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        m_App = Nothing
        m_CaptControls = Nothing
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing

        WBRedControl = Nothing
        WBGreenControl = Nothing
        WBBlueControl = Nothing

        ColorFilterControl = Nothing
        ColorWheelControl = Nothing
        ColorWheelLabel = Nothing
        ColorWheelComboItem0 = Nothing
        ColorWheelComboItem1 = Nothing
        ColorWheelComboItem2 = Nothing
        ColorWheelComboItem3 = Nothing
        ColorWheelComboItem4 = Nothing
        ColorWheelComboItem5 = Nothing
        ColorWheelComboItem6 = Nothing
        ColorWheelComboItem7 = Nothing
        PreviewColorCorrectControl = Nothing
        AcquireColorCorrectControl = Nothing
        BayerModeControl = Nothing
        BayerModeLabel = Nothing
        BayerModeComboItem0 = Nothing
        BayerModeComboItem1 = Nothing
        BayerModeComboItem2 = Nothing
        BayerModeComboItem3 = Nothing
        PreviewBayerModeControl = Nothing
        PreviewBayerModeLabel = Nothing
        PreviewBayerModeComboItem0 = Nothing
        PreviewBayerModeComboItem1 = Nothing
        PreviewBayerModeComboItem2 = Nothing
        PreviewBayerModeComboItem3 = Nothing

    End Sub

#End Region

End Class
