' Sequence playback toolbar that ties a frame slider and play, step, jump and apply-to-range
' buttons to a frames host and the view taken from a parent host. SetParent must run first: it
' stores the view and host and seeds the slider, and Clear releases them. User input flows from
' the slider and buttons into the host or view, while view and host events flow back to update the
' slider, checked states and tooltips. The m_IgnoreChange flag stops the slider's own ValueChanged
' from writing a view-driven frame change back to the host.
Imports QuavoFen.Commands
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Controls.Common.Cs
Imports System.Drawing
Imports DevComponents.DotNetBar

Partial Public Class SeqToolbarDecoration
    ''' <summary>
    ''' Declared WithEvents so its PropertyChanged drives _image_PropertyChanged; assigning Nothing
    ''' unhooks that handler.
    ''' </summary>
    Private WithEvents _framesHost As QuavoFen.IQL.Application.IMcFramesHost
    Private WithEvents _view As McView
    ''' <summary>
    ''' True only while _view_PropertyChanged1 is moving the slider, so SetActiveFrameIndex skips
    ''' pushing the value back.
    ''' </summary>
    Dim m_IgnoreChange As Boolean
    Private _parent As IMcOnScreenFormHost
    Public _SuperTooltip As QuavoFen.Controls.Common.Vb.SuperTooltipContainer = New QuavoFen.Controls.Common.Vb.SuperTooltipContainer

    ''' <summary>
    ''' _view is set before SetupFrameSlider runs because SetButtonState inside it exits early when
    ''' the view is Nothing.
    ''' </summary>
    Public Sub SetParent(ByVal par As IMcOnScreenFormHost, ByVal framesHost As IMcFramesHost)
        _parent = par
        _view = _parent.ViewControl
        _framesHost = framesHost
        Me.SetupFrameSlider()
        _SuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(ButtonOptions, My.Resources.sOptionsTitle, ButtonOptions.Image, My.Resources.sOptionsBody, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(ButtonXApplyAll, My.Resources.sApplySeqTitle, ButtonXApplyAll.Image, My.Resources.sApplySeqDescr, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(HScrollBarFrames, My.Resources.sFrameNumber, My.Resources.video_track_search_32, My.Resources.sChangeFrame, My.Resources._Module)
    End Sub

    Public Sub SetupFrameSlider()
        ' Both steps are 1 so every slider click or arrow moves exactly one frame.
        HScrollBarFrames.LargeChange = 1
        HScrollBarFrames.SmallChange = 1
        ' Any exception while reading the host is swallowed, so the button state and Apply All
        ' refresh below still run.
        Try
            HScrollBarFrames.Minimum = 0
            ' Frames are zero-based: a host with 10 frames gives a range of 0 to 9.
            HScrollBarFrames.Maximum = _framesHost.FrameCount - 1
            HScrollBarFrames.Value = _framesHost.ActiveFrameIndex
            HScrollBarFrames.FrameRange = _framesHost.ActiveFrameRange
        Catch ex As Exception

        End Try
        Me.SetButtonState()
        Me.SetFrameLabel()
    End Sub

    Public Sub Clear()
        If rbSeqOptions IsNot Nothing Then
            rbSeqOptions.SetParent(Nothing, Nothing)
        End If
        ' Because the fields are WithEvents, clearing them also detaches the host and view event
        ' handlers.
        _framesHost = Nothing
        Try
            _view = Nothing
        Catch ex As Exception
        End Try
        _parent = Nothing
        rbSeqOptions = Nothing
        _SuperTooltip.RemoveSuperTooltipFromTree(Me)
    End Sub

    Public Sub SetFrameLabel()
        If _framesHost Is Nothing Then
            Exit Sub
        End If
        ' The button shows only when the host's VisibleButtons bit mask includes the Apply All
        ' flag.
        ButtonXApplyAll.Visible = ((_framesHost.VisibleButtons And McSeqToolbarButtonFlag.mcSeqButtonApplyAll) <> 0)
        ' The check state, image and tooltip image are rewritten only when they differ from the
        ' host's UseActiveFrameRange.
        If ButtonXApplyAll.Checked <> _framesHost.UseActiveFrameRange Then
            ButtonXApplyAll.Checked = _framesHost.UseActiveFrameRange
            If ButtonXApplyAll.Checked Then
                ButtonXApplyAll.Image = My.Resources.Apply_all
            Else
                ButtonXApplyAll.Image = My.Resources.Apply_one
            End If
            _SuperTooltip.Image(ButtonXApplyAll) = ButtonXApplyAll.Image
        End If
    End Sub

    Private Sub SetActiveFrameIndex(ByVal Index As Integer)
        If m_IgnoreChange Then Exit Sub
        If _framesHost Is Nothing Then Exit Sub
        ' The frame index comes from the slider's current value.
        _framesHost.ActiveFrameIndex = HScrollBarFrames.Value()
        SetFrameLabel()
    End Sub

    Private Sub HScrollBarFrames_FrameRangeChanged(sender As Object, e As System.EventArgs) Handles HScrollBarFrames.FrameRangeChanged
        If _framesHost Is Nothing Then Exit Sub
        ' Pushes a range edited on the slider to the host; the reverse direction is handled in
        ' _view_PropertyChanged1.
        _framesHost.ActiveFrameRange = HScrollBarFrames.FrameRange
    End Sub

    Private Sub HScrollBarFrames_MouseMoveOverIndex(sender As Object, e As ScrollEventArgs) Handles HScrollBarFrames.MouseMoveOverIndex
        If _framesHost Is Nothing Then
            Exit Sub
        End If
        ' Shows a preview tooltip for the frame under the mouse, using the new and previous hover
        ' indices.
        Globals.SetFrameTooltip(_framesHost.Image, e.NewValue, e.OldValue, "", _SuperTooltip, HScrollBarFrames, ButtonStepFwd, ButtonStepBack)
    End Sub

    Private Sub HScrollBarAdv1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBarFrames.ValueChanged
        SetActiveFrameIndex(1)
    End Sub

    ''' <summary>
    ''' A checked (playing) button shows its pressed image with the pause text; otherwise its normal
    ''' image with the given play text.
    ''' </summary>
    Private Sub SetButTooltip(ByVal b As ButtonX, ByVal playTxt As String)
        If b.Checked Then
            _SuperTooltip.AddSuperTooltip(b, "DefName", b.PressedImage, My.Resources.sPausePlayback, "")
        Else
            _SuperTooltip.AddSuperTooltip(b, "DefName", b.Image, playTxt, "")
        End If
    End Sub

    Private Sub SetButtonState()
        If _view Is Nothing Then
            Exit Sub
        End If
        ' Forward and backward checks come from the view's actual playback state, not from the
        ' clicks that started it.
        ButtonPlayFwd.Checked = Globals.IsViewPlaying(_view, True)
        SetButTooltip(ButtonPlayFwd, My.Resources.sPlayForward)
        ' The second forward button mirrors the first; the Resize handler shows it only in the
        ' narrow layout.
        ButtonPlayFwd2.Checked = ButtonPlayFwd.Checked
        SetButTooltip(ButtonPlayFwd2, My.Resources.sPlayForward)
        ButtonPlayBack.Checked = Globals.IsViewPlaying(_view, False)
        SetButTooltip(ButtonPlayBack, My.Resources.sPlayBackward)
    End Sub

    Private Sub ButtonPlayFwd_Click(sender As Object, e As System.EventArgs) Handles ButtonPlayFwd.Click, ButtonPlayFwd2.Click
        If _view Is Nothing Then Exit Sub
        ' Each click toggles: a view already playing forward is paused, otherwise forward playback
        ' starts.
        Dim lPlaying As Boolean = Globals.IsViewPlaying(_view, True)
        If lPlaying Then
            Globals.PauseView(_view)
        Else
            _view.SequencePlayForward()
        End If
        SetButtonState()
    End Sub

    Private Sub _view_PropertyChanged1(ByVal lPropertyDispID As QuavoFen.IQL.Display.Viewer.mcViewPropertyDispID) Handles _view.PropertyChanged
        If lPropertyDispID = mcViewPropertyDispID.mcViewPropertyDispIDFrameToDisplay Then
            Try
                If _framesHost Is Nothing Then Exit Sub
                ' Set before Value is assigned so the resulting ValueChanged does not write the
                ' index back to the host.
                m_IgnoreChange = True
                ' If the view displays a frame beyond the slider's end, the maximum is refreshed
                ' from the host's FrameCount.
                If _view.FrameToDisplay > HScrollBarFrames.Maximum Then
                    HScrollBarFrames.Maximum = _framesHost.FrameCount - 1
                End If
                HScrollBarFrames.Value = _framesHost.ActiveFrameIndex
                SetFrameLabel()
                SetButtonState()
                m_IgnoreChange = False
            Catch ex As Exception
            Finally
                ' The Finally clears the flag even if an update above throws, so later slider
                ' moves still reach the host.
                m_IgnoreChange = False
            End Try
        End If
        ' A change to the sequence's end frame copies the view's frame range onto the slider and
        ' forces a repaint.
        If (lPropertyDispID = mcViewPropertyDispID.mcViewPropertyDispIDSequenceFrameTo) Then
            HScrollBarFrames.FrameRange = _view.SequenceFrameRange
            HScrollBarFrames.Invalidate()
        End If

    End Sub

    Private Sub ButtonStepFwd_Click(sender As Object, e As System.EventArgs) Handles ButtonStepFwd.Click
        If _view Is Nothing Then Exit Sub
        ' After the view steps one frame, the slider value is written to the host and the buttons
        ' refresh.
        _view.SequenceStepForward(0)
        SetActiveFrameIndex(1)
        SetButtonState()
    End Sub

    Private Sub ButtonStepBack_Click(sender As Object, e As System.EventArgs) Handles ButtonStepBack.Click
        If _view Is Nothing Then Exit Sub
        _view.SequenceStepBackward(0)
        SetActiveFrameIndex(1)
        SetButtonState()
    End Sub

    Private Sub ButtonGoToBeginning_Click(sender As Object, e As System.EventArgs) Handles ButtonGoToBeginning.Click
        If _framesHost Is Nothing Then
            Exit Sub
        End If
        ' Only the host index is set here; the slider follows when the view reports the new
        ' displayed frame.
        _framesHost.ActiveFrameIndex = 0
        SetButtonState()
    End Sub

    Private Sub ButtonGoToEnd_Click(sender As Object, e As System.EventArgs) Handles ButtonGoToEnd.Click
        If _framesHost Is Nothing Then
            Exit Sub
        End If
        ' The last frame is FrameCount - 1, for example 9 for 10 frames.
        _framesHost.ActiveFrameIndex = _framesHost.FrameCount - 1
        SetButtonState()
    End Sub

    Private Sub ButtonPlayBack_Click(sender As Object, e As System.EventArgs) Handles ButtonPlayBack.Click
        If _view Is Nothing Then Exit Sub
        ' Same toggle as forward play, but tested and started in the backward direction.
        Dim lPlaying As Boolean = Globals.IsViewPlaying(_view, False)
        If lPlaying Then
            Globals.PauseView(_view)
        Else
            _view.SequencePlayBackward()
        End If
        SetButtonState()
    End Sub

    Private Sub ButtonXMoveToRibbon_Click(sender As Object, e As System.EventArgs) Handles ButtonXMoveToRibbon.Click
        ' Changing ToolbarType asks the parent to swap to the main toolbar.
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarMain

    End Sub

    Private Sub ButtonOptions_PopupClose(sender As Object, e As System.EventArgs) Handles ButtonOptions.PopupClose
        ' The options panel stays bound to the view and host only while its popup is open.
        rbSeqOptions.SetParent(Nothing, Nothing)
    End Sub

    Private Sub ButtonOptions_PopupShowing(sender As Object, e As System.EventArgs) Handles ButtonOptions.PopupShowing
        rbSeqOptions.SetParent(_view, _framesHost)
    End Sub

    Private Sub ButtonXApplyAll_Click(sender As Object, e As System.EventArgs) Handles ButtonXApplyAll.Click
        If _framesHost IsNot Nothing Then
            ' Flips the host setting relative to the button's current check, then SetFrameLabel
            ' syncs the button from the host.
            _framesHost.UseActiveFrameRange = Not (ButtonXApplyAll.Checked)
            SetFrameLabel()
        End If
    End Sub

    Private Sub MoveToRibbom_Click(sender As Object, e As System.EventArgs)
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarDecoration
    End Sub

    Private Sub ButtonItem1_Click(sender As Object, e As System.EventArgs) Handles ButtonItem1.Click
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarMain
    End Sub

    Private Sub ButtonItemAdvSeqToolbar_Click(sender As Object, e As System.EventArgs) Handles ButtonItemAdvSeqToolbar.Click
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarAdvanced
    End Sub

    ''' <summary>
    ''' Designer-generated controls must exist before SetParent or any handler touches them.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private Sub SeqToolbarDecoration_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        If _parent Is Nothing Then Exit Sub
        ' Below 300 pixels wide the toolbar switches to a compact layout; for example, a width of
        ' 280 shows the second forward button and moves the controls panel.
        Dim vMinimized As Boolean = (Me.Width < 300)
        ButtonPlayFwd2.Visible = vMinimized
        If vMinimized Then
            ' The Control checks make the panel move only once per transition between layouts, not
            ' on every resize.
            If ControlContainerItemMinimized.Control Is Nothing Then
                PanelExFill.Controls.Remove(PanelExAllControls)
                ControlContainerItemMinimized.Control = PanelExAllControls
            End If
        Else
            If ControlContainerItemMinimized.Control IsNot Nothing Then
                ControlContainerItemMinimized.Control = Nothing
                ' Layout is suspended while the panel is re-added and docked right, then resumed
                ' to apply the change in one pass.
                Me.SuspendLayout()
                PanelExFill.SuspendLayout()
                PanelExFill.Controls.Add(PanelExAllControls)
                PanelExAllControls.Visible = True
                PanelExAllControls.Dock = DockStyle.Right
                PanelExFill.ResumeLayout(True)
                Me.ResumeLayout(True)
            End If
        End If

    End Sub

    Private Sub _image_PropertyChanged(ByVal Image As IQL.Engine.McImage, ByVal [Property] As Integer) Handles _framesHost.PropertyChanged
        ' A change to the image's controller can change playback state, so only that property
        ' refreshes the play buttons.
        If [Property] = QuavoFen.IQL.Engine.mcImagePropertyDispID.mcImagePropertyDispIDController Then
            SetButtonState()
        End If
    End Sub


End Class
