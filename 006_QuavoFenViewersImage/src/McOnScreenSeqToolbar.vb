' Keeps an on-screen sequence toolbar in step with a frames host and a view: a frame slider, a
' frame counter label and the play, step and jump buttons. User actions on the buttons and slider
' go one of two ways. When the parent is an McSeqView they run as an ImagePlayCommand; otherwise
' they go straight to the view or the frames host. View property-change events flow back to move
' the slider and refresh the label and buttons. The shared m_IgnoreChange flag marks slider
' changes made from code, and m_bIsLive keeps an unknown-length sequence pinned to its newest
' frame until the user navigates.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine

Partial Public Class McOnScreenSeqToolbar
    Inherits McOnScreenTemplate

    ''' <summary>
    ''' Supplies the frame count, active index, active range and apply-to-all setting. It is Nothing
    ''' after Clear, and most handlers check for that before using it.
    ''' </summary>
    Private WithEvents _framesHost As IMcFramesHost
    ''' <summary>
    ''' Its PropertyChanged events pull the slider back into sync, and its play state decides which
    ''' play button shows as checked.
    ''' </summary>
    Private WithEvents _view As AxMcView
    ''' <summary>
    ''' Set around slider updates made from code. While it is True, the ValueChanged handler leaves
    ''' live mode alone and SetActiveFrameIndex does not write the value back to the frames host,
    ''' which prevents a feedback loop.
    ''' </summary>
    Private m_IgnoreChange As Boolean
    Private _parent As IMcOnScreenFormHost

    Public _SuperTooltip As New QuavoFen.Controls.Common.Vb.SuperTooltipContainer

    ''' <summary>
    ''' When True, the Shown handler calls UpdateLength once so the slider matches the frame count
    ''' at display time.
    ''' </summary>
    Private m_bUnknownLength As Boolean = False
    Private m_bIsLive As Boolean = False
    ''' <summary>
    ''' Reentrancy counter for UpdateLength, changed only through Interlocked.
    ''' </summary>
    Private m_iUpdateCount As Integer = 0

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The base class receives the view's window handle as Int64. m_IgnoreChange stays True for the
    ''' whole setup, so the slider values assigned in SetupFrameSlider neither end live mode nor get
    ''' pushed back to the host.
    ''' </summary>
    Sub New(ByVal App As McApplication, ByVal cParent As IMcOnScreenFormHost, ByVal View As AxMcView, ByVal cFrParent As IMcFramesHost, Optional ByVal bUnknownLength As Boolean = False)
        MyBase.New(App, cParent, View.Handle.ToInt64)
        m_IgnoreChange = True
        ' This call is required by the designer.
        InitializeComponent()

        'This is a control within a control.  However, its presentation
        ' is just like a control.
        _framesHost = cFrParent
        _view = View
        _parent = cParent
        m_bUnknownLength = bUnknownLength
        ' Unknown-length sequences start in live mode, so the slider follows the last frame as the
        ' length grows.
        m_bIsLive = bUnknownLength

        SetupFrameSlider()

        _SuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(ButtonOptions, My.Resources.sOptionsTitle, CType(ButtonOptions.Image, System.Drawing.Image), My.Resources.sOptionsBody, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(ButtonXApplyAll, My.Resources.sApplySeqTitle, CType(ButtonXApplyAll.Image, System.Drawing.Image), My.Resources.sApplySeqDescr, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(HScrollBarFrames, My.Resources.sFrameNumber, My.Resources.video_track_search_32, My.Resources.sChangeFrame, My.Resources._Module)
        SetDragControl(ButtonXDragger, True)
        m_IgnoreChange = False
    End Sub

    ''' <summary>
    ''' The slider runs from 0 to FrameCount-1 in steps of 1, so each slider value is a zero-based
    ''' frame index. For example, 120 frames give Maximum 119, and an active index of 10 puts the
    ''' thumb at 10.
    ''' </summary>
    Public Sub SetupFrameSlider()
        HScrollBarFrames.LargeChange = 1
        HScrollBarFrames.SmallChange = 1
        HScrollBarFrames.Minimum = 0
        HScrollBarFrames.Maximum = CInt(_framesHost.FrameCount - 1)
        Dim index As Integer = CInt(_framesHost.ActiveFrameIndex)
        HScrollBarFrames.Value = index
        HScrollBarFrames.FrameRange = _framesHost.ActiveFrameRange
        SetButtonState()
        SetFrameLabel()
    End Sub

    ''' <summary>
    ''' Does nothing when rbSeqOptions is Nothing. Otherwise it detaches the options panel before
    ''' dropping the host, view and parent references. Later events then find Nothing and leave
    ''' through their guards.
    ''' </summary>
    Friend Sub Clear()
        If rbSeqOptions Is Nothing Then Exit Sub
        rbSeqOptions.SetParent(Nothing, Nothing)
        _framesHost = Nothing
        Try
            _view = Nothing
        Catch ex As Exception

        End Try

        _parent = Nothing
        _SuperTooltip.RemoveSuperTooltipFromTree(Me)
    End Sub

    ''' <summary>
    ''' Shows the one-based frame number over the count. Index 4 of 20 frames gives " 5/20". Index 4
    ''' of 1500 frames gives " 5/" with "1500" on a second line, and the label is raised to the play
    ''' button's top so both lines fit. In the one-line case the label sits a fifth of the button
    ''' height lower, so a 25-pixel button gives a 5-pixel offset.
    ''' </summary>
    Public Sub SetFrameLabel()
        If _framesHost Is Nothing Then Exit Sub

        Dim pt As Point
        If _framesHost.FrameCount > 999 Then
            LabelXActiveFrame.Text = " " & (_framesHost.ActiveFrameIndex + 1).ToString() _
                & "/" _
                & Chr(13) & Chr(10) _
                & _framesHost.FrameCount.ToString()
            'If we are going to two lines move the label up
            pt = HScrollBarFrames.Location
            LabelXActiveFrame.Location = New Point(pt.X, ButtonPlayFwd.Location.Y)
        Else
            LabelXActiveFrame.Text = " " & (_framesHost.ActiveFrameIndex + 1).ToString() _
                & "/" & _framesHost.FrameCount.ToString()
            pt = HScrollBarFrames.Location
            LabelXActiveFrame.Location = New Point(pt.X, CInt(ButtonPlayFwd.Location.Y + ButtonPlayFwd.Size.Height / 5))
        End If

        ' The button is shown only when the host's VisibleButtons bitmask includes stvbApplyToAll.
        ButtonXApplyAll.Visible = CBool((_framesHost.VisibleButtons And SeqToolbarVisibleButtons.stvbApplyToAll))
        ' Xor is True only when the button's checked state differs from the host's
        ' UseActiveFrameRange. Only then are the state and image updated, and the tooltip image is
        ' updated too so it matches the button.
        If ButtonXApplyAll.Checked Xor _framesHost.UseActiveFrameRange Then
            ButtonXApplyAll.Checked = _framesHost.UseActiveFrameRange
            If ButtonXApplyAll.Checked Then
                ButtonXApplyAll.Image = My.Resources.Apply_all
            Else
                ButtonXApplyAll.Image = My.Resources.Apply_one
            End If
            _SuperTooltip.Image(ButtonXApplyAll) = ButtonXApplyAll.Image
        End If
    End Sub

    ''' <summary>
    ''' Only the caller that raises the counter from 0 to 1 does the work. Concurrent or reentrant
    ''' callers undo their increment and return at once without waiting, so a skipped update is not
    ''' retried.
    ''' </summary>
    Public Sub UpdateLength()
        If System.Threading.Interlocked.Increment(m_iUpdateCount) > 1 Then
            System.Threading.Interlocked.Decrement(m_iUpdateCount)
            Return
        End If

        ' Guards the Maximum and Value changes below so they do not end live mode. In live mode
        ' the thumb jumps to the last frame; for example, 50 frames give Value 49.
        m_IgnoreChange = True
        Dim currentLength As Long = _framesHost.FrameCount - 1
        HScrollBarFrames.Maximum = CInt(currentLength)
        If m_bIsLive Then HScrollBarFrames.Value = CInt(currentLength)
        HScrollBarFrames.Refresh()
        SetFrameLabel()
        m_IgnoreChange = False
        System.Threading.Interlocked.Decrement(m_iUpdateCount)
    End Sub

    ''' <summary>
    ''' Pushes the slider's current value to the host as the active frame. It returns early during a
    ''' code-driven update or after Clear.
    ''' </summary>
    Private Sub SetActiveFrameIndex(ByVal Index As Integer)
        If m_IgnoreChange Then Return
        If _framesHost Is Nothing Then Return
        _framesHost.ActiveFrameIndex = HScrollBarFrames.Value
        SetFrameLabel()
    End Sub

    Private Sub HScrollBarFrames_FrameRangeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBarFrames.FrameRangeChanged
        If _framesHost Is Nothing Then Exit Sub
        ' Copies a range the user set on the slider to the host.
        _framesHost.ActiveFrameRange = HScrollBarFrames.FrameRange
    End Sub

    Private Sub HScrollBarFrames_MouseMoveOverIndex(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBarFrames.MouseMoveOverIndex
        If _framesHost Is Nothing Then Exit Sub
        ' Passes the hovered and previous slider indexes, along with the host image, to the shared
        ' frame tooltip helper.
        Globals.SetFrameTooltip(_framesHost.Image, e.NewValue, e.OldValue, "", _SuperTooltip, HScrollBarFrames, ButtonStepFwd, ButtonStepBack)
    End Sub

    ''' <summary>
    ''' Any slider movement not made from code ends live following.
    ''' </summary>
    Private Sub HScrollBarAdv1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBarFrames.ValueChanged
        If Not m_IgnoreChange Then m_bIsLive = False
        ' For code-driven changes, m_IgnoreChange makes this call return at once, so the host is
        ' not written back to.
        SetActiveFrameIndex(1)
    End Sub

    ''' <summary>
    ''' A checked button means playback in that direction. It then shows its pressed image with the
    ''' pause text; otherwise it shows its normal image with the given play text.
    ''' </summary>
    Private Sub SetButTooltip(ByVal b As DevComponents.DotNetBar.ButtonX, ByVal playTxt As String)
        If b.Checked Then
            _SuperTooltip.AddSuperTooltip(b, _
                                        "DefName", _
                                        CType(b.PressedImage, System.Drawing.Image), _
                                        My.Resources.sPausePlayback, _
                                        "")
        Else
            _SuperTooltip.AddSuperTooltip(b, _
                                        "DefName", _
                                        CType(b.Image, System.Drawing.Image), _
                                        playTxt, _
                                        "")
        End If
    End Sub

    ''' <summary>
    ''' Each play button's checked state mirrors whether the view is playing in that button's
    ''' direction.
    ''' </summary>
    Protected Friend Sub SetButtonState()
        If _view Is Nothing Then Return
        ButtonPlayFwd.Checked = IsViewPlaying(_view, True)
        SetButTooltip(ButtonPlayFwd, My.Resources.sPlayForward)

        ButtonPlayBack.Checked = IsViewPlaying(_view, False)
        SetButTooltip(ButtonPlayBack, My.Resources.sPlayBackward)
    End Sub

    Private Sub ButtonPlayFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlayFwd.Click
        If _view Is Nothing Then Return

        'If the user is trying to play a live sequence we want to ignore the input.
        If m_bIsLive Then Return

        ' bPaused holds whether the view is already playing forward. A click while playing
        ' therefore pauses, and any other click starts forward playback.
        Dim bPaused As Boolean = Globals.IsViewPlaying(_view, True)
        Dim param As IMcDocumentView = TryCast(_parent, IMcDocumentView)
        ' An McSeqView parent gets an ImagePlayCommand with itself as input. Any other parent
        ' drives the view directly, and the button state is refreshed here only on that path.
        If param IsNot Nothing AndAlso TypeOf param Is McSeqView Then
            Dim seqPlayCommand = New ImagePlayCommand()
            seqPlayCommand.Input.Value = param
            If bPaused Then
                seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.Pause
            Else
                seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.PlayForward
            End If

            seqPlayCommand.Run()
        Else
            If bPaused Then
                Globals.PauseView(_view)
            Else
                _view.SequencePlayForward()
            End If
            SetButtonState()
        End If
    End Sub

    Private Sub _view_PropertyChanged(ByVal sender As Object, ByVal e As _IMcViewEvents_PropertyChangedEvent) Handles _view.PropertyChanged
        ' On a frame index change, the slider, label and buttons follow the host's index.
        ' m_IgnoreChange is set during the update, and the Finally clears it even when an
        ' exception is swallowed.
        If e.lPropertyDispID = ViewProperties.mcvpSequenceFrameIndex Then
            Try
                If _framesHost IsNot Nothing Then
                    m_IgnoreChange = True
                    HScrollBarFrames.Value = CInt(_framesHost.ActiveFrameIndex)
                    SetFrameLabel()
                    SetButtonState()
                    m_IgnoreChange = False
                End If
            Catch ex As Exception

            Finally
                m_IgnoreChange = False
            End Try
        End If
        If e.lPropertyDispID = ViewProperties.mcvpSequenceFrameRange Then
            ' Mirrors the view's frame range on the slider and repaints it so the range display
            ' updates.
            HScrollBarFrames.FrameRange = _view.SequenceFrameRange
            HScrollBarFrames.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Has an effect only when the parent is an McSeqView; otherwise the call does nothing.
    ''' </summary>
    Private Sub SetRecordViewChanges(ByVal bValue As Boolean)
        Dim param = TryCast(Me._parent, McSeqView)
        If param IsNot Nothing Then
            param.RecordViewChanges = bValue
        End If

    End Sub

    Private Sub ButtonStepFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStepFwd.Click
        If _view Is Nothing Then Return
        m_bIsLive = False
        ' Recording of view changes is turned off for the step and turned back on after it.
        ' Stepping also ends live following.
        SetRecordViewChanges(False)
        Dim param As IMcDocumentView = TryCast(_parent, IMcDocumentView)
        If param IsNot Nothing AndAlso TypeOf param Is McSeqView Then
            Dim seqPlayCommand = New ImagePlayCommand()
            seqPlayCommand.Input.Value = param
            seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.StepForward

            seqPlayCommand.Run()
        Else
            _view.SequenceStepForward()
            SetActiveFrameIndex(1)
            SetButtonState()
        End If
        SetRecordViewChanges(True)
    End Sub

    ''' <summary>
    ''' Same pattern as stepping forward, but in the other direction.
    ''' </summary>
    Private Sub ButtonStepBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStepBack.Click
        If _view Is Nothing Then Return
        m_bIsLive = False
        SetRecordViewChanges(False)
        Dim param As IMcDocumentView = TryCast(_parent, IMcDocumentView)
        If param IsNot Nothing AndAlso TypeOf param Is McSeqView Then
            Dim seqPlayCommand = New ImagePlayCommand()
            seqPlayCommand.Input.Value = param
            seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.StepBackward

            seqPlayCommand.Run()
        Else
            _view.SequenceStepBackward()
            SetActiveFrameIndex(1)
            SetButtonState()
        End If
        SetRecordViewChanges(True)
    End Sub

    ''' <summary>
    ''' Ends live mode. On the direct path it sets the host index to 0 and relies on the view's
    ''' events to move the slider.
    ''' </summary>
    Private Sub ButtonGoToBeginning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGoToBeginning.Click
        If _framesHost Is Nothing Then Return
        m_bIsLive = False
        SetRecordViewChanges(False)
        Dim param As IMcDocumentView = TryCast(_parent, IMcDocumentView)
        If param IsNot Nothing AndAlso TypeOf param Is McSeqView Then
            Dim seqPlayCommand = New ImagePlayCommand()
            seqPlayCommand.Input.Value = param
            seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.GoToBeginning

            seqPlayCommand.Run()
        Else
            _framesHost.ActiveFrameIndex = 0
            SetButtonState()
        End If
        SetRecordViewChanges(True)
    End Sub

    ''' <summary>
    ''' Unlike the other navigation handlers, this one leaves m_bIsLive as it is. On the direct path
    ''' the index becomes FrameCount-1, so 30 frames give 29.
    ''' </summary>
    Private Sub ButtonGoToEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGoToEnd.Click
        If _framesHost Is Nothing Then Return
        SetRecordViewChanges(False)
        Dim param As IMcDocumentView = TryCast(_parent, IMcDocumentView)
        If param IsNot Nothing AndAlso TypeOf param Is McSeqView Then
            Dim seqPlayCommand = New ImagePlayCommand()
            seqPlayCommand.Input.Value = param
            seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.GoToEnd

            seqPlayCommand.Run()
        Else
            _framesHost.ActiveFrameIndex = _framesHost.FrameCount - 1
            SetButtonState()
        End If
        SetRecordViewChanges(True)
    End Sub

    ''' <summary>
    ''' Uses the same toggle as forward play, so playing backward pauses and otherwise starts
    ''' backward playback. Unlike forward play, it ends live mode instead of ignoring the click.
    ''' </summary>
    Private Sub ButtonPlayBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlayBack.Click
        Dim bPaused As Boolean = IsViewPlaying(_view, False)
        m_bIsLive = False

        Dim param As IMcDocumentView = TryCast(_parent, IMcDocumentView)
        If param IsNot Nothing AndAlso TypeOf param Is McSeqView Then
            Dim seqPlayCommand = New ImagePlayCommand()
            seqPlayCommand.Input.Value = param
            If bPaused Then
                seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.Pause
            Else
                seqPlayCommand.PlayCommand = ImagePlayCommand.PlayCommands.PlayBackward
            End If

            seqPlayCommand.Run()

        Else
            If bPaused Then
                Globals.PauseView(_view)
            Else
                _view.SequencePlayBackward()
            End If
            SetButtonState()
        End If
    End Sub

    Private Sub ButtonXMoveToRibbon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXMoveToRibbon.Click
        ' Switching the toolbar type is handed to the parent form host.
        _parent.ToolbarType = mcseqToolbarType.mcstbTopToolbar
    End Sub

    Private Sub ButtonOptions_PopupClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOptions.PopupClose
        ' CheckMousePosition is turned off while the popup is open and back on when it closes. The
        ' options panel is bound to the view's control and the frames host only while it is shown.
        CheckMousePosition = True
        rbSeqOptions.SetParent(Nothing, Nothing)
    End Sub

    Private Sub ButtonOptions_PopupShowing(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOptions.PopupShowing
        CheckMousePosition = False
        ' Casts the view's OCX to McView and binds the options panel to it and to the frames host
        ' for as long as the popup is shown.
        rbSeqOptions.SetParent(CType(_view.GetOcx(), McView), _framesHost)
    End Sub

    Private Sub ButtonXApplyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXApplyAll.Click
        If _framesHost IsNot Nothing Then
            ' Sets the host to the opposite of the button's current state. SetFrameLabel then
            ' re-syncs the checked state and image from the host.
            _framesHost.UseActiveFrameRange = Not ButtonXApplyAll.Checked
            SetFrameLabel()
        End If
    End Sub

    Private Sub ButtonItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDecoration.Click
        ' The decoration item selects the top toolbar, just as the move-to-ribbon button does.
        _parent.ToolbarType = mcseqToolbarType.mcstbTopToolbar
    End Sub

    Private Sub ButtonItemAdvSeqToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemAdvSeqToolbar.Click
        _parent.ToolbarType = mcseqToolbarType.mcstbAdvancedToolbar
    End Sub

    Private Sub ButtonXMoveToRibbon_PopupOpen(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonXMoveToRibbon.PopupOpen
        ' Turns CheckMousePosition off while the move-to-ribbon popup is open, and the matching
        ' close handler turns it back on.
        CheckMousePosition = False
    End Sub

    Private Sub ButtonXMoveToRibbon_PopupClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonXMoveToRibbon.PopupClose
        CheckMousePosition = True
    End Sub

    ''' <summary>
    ''' Always reports False, whatever the child controls' focus.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Return False
        End Get
    End Property

    Private Sub _image_PropertyChanged(ByVal Image As McImage, ByVal [Property] As Integer) Handles _framesHost.PropertyChanged

    End Sub

    Private Sub McOnScreenSeqToolbar_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Sizes the slider once when the form is shown, for sequences whose length was unknown at
        ' construction.
        If m_bUnknownLength Then
            UpdateLength()
        End If
    End Sub
End Class
