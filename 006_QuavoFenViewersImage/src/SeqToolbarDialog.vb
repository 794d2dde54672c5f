' Provides a playback toolbar for a multi-frame image sequence: a frame slider, play, step and
' jump buttons, and a timeline bar chart with one bar per frame placed at that frame's time
' offset. SetParent binds the control to a host form and a frames host, and SetupFrameSlider then
' fills the slider, label, button states and chart from that frames host. Changes flow both ways:
' slider moves, button presses and chart clicks write ActiveFrameIndex or ActiveFrameRange to the
' frames host, while the view's PropertyChanged event pushes the active frame and frame range back
' into the slider and label, with m_IgnoreChange suppressing the echo. Chart methods index
' Charts(0).Series(0), so SetupGraph must build the chart first, which the constructor does.
' Color-scheme and panel events from the application redraw the timeline or switch the toolbar
' type.
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports Nevron.Chart.WinForm
Imports Nevron.Chart
Imports Nevron.GraphicsCore
Imports Nevron.System.Windows.Forms
Imports QuavoFen.Controls.Common.Cs
Imports System.Drawing

''' <summary>
''' this class is it the VCR control for the image
''' </summary>
''' <remarks></remarks>
Partial Public Class SeqToolbarDialog
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

#Region "Frames Slider"

    ''' <summary>
    ''' Source of the frame count, active index, active frame range and image frames; it is Nothing
    ''' while the toolbar is unbound, and the handlers that read it test for that first.
    ''' </summary>
    Private WithEvents _framesHost As IMcFramesHost
    ''' <summary>
    ''' View taken from the parent's ViewControl; it receives play and step commands, and its
    ''' PropertyChanged event keeps the slider in step during playback. Assigning Nothing unhooks
    ''' that handler, because the field is declared WithEvents.
    ''' </summary>
    Private WithEvents _view As McView

    ''' <summary>
    ''' True while the view's PropertyChanged handler writes the slider value, so the resulting
    ''' ValueChanged does not write the same index back to the frames host.
    ''' </summary>
    Private m_IgnoreChange As Boolean
    ''' <summary>
    ''' Host form; Nothing means unbound, and EnableControls then disables the fill panel.
    ''' </summary>
    Private _parent As IMcOnScreenFormHost
    ''' <summary>
    ''' Assigned from MySuperTooltip at the end of the constructor; the constructor's earlier
    ''' SetParent(Nothing, Nothing) returns before it reaches this field.
    ''' </summary>
    Public _SuperTooltip As SuperTooltipContainer

    ''' <summary>
    ''' Sets the form values based on current image
    ''' </summary>
    ''' <param name="par">The parent form</param>
    ''' <param name="framesHost">Wraps on the specific document owning this toolbar</param>
    ''' <remarks></remarks>
    Public Sub [SetParent](ByVal par As IMcOnScreenFormHost, _
                           ByVal framesHost As IMcFramesHost)
        ' _parent is stored before EnableControls so the enable state follows the new parent; when
        ' unbinding, EnableControls also empties the graph and resets the label.
        _parent = par
        EnableControls()

        ' The unbind path skips slider setup and tooltip registration, which is what lets the
        ' constructor call this before _SuperTooltip is assigned.
        If (_parent Is Nothing) Then
            _view = Nothing
            _framesHost = Nothing
            Return
        End If
        _view = _parent.ViewControl
        _framesHost = framesHost


        ' Needs _framesHost to be set, since SetupFrameSlider reads FrameCount and
        ' ActiveFrameIndex directly.
        SetupFrameSlider()
        ' Registers tooltips for the whole control tree first, then gives three controls their own
        ' title, image and body text.
        _SuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(ButtonOptions, _
                                      My.Resources.sOptionsTitle, _
                                      ButtonOptions.Image, _
                                      My.Resources.sOptionsBody, _
                                      My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(ButtonXApplyAll, _
                                      My.Resources.sApplySeqTitle, _
                                      ButtonXApplyAll.Image, _
                                      My.Resources.sApplySeqDescr, _
                                      My.Resources._Module)
        _SuperTooltip.AddSuperTooltip(HScrollBarFrames, _
                                      My.Resources.sFrameNumber, _
                                      My.Resources.video_track_search_32, _
                                      My.Resources.sChangeFrame, _
                                      My.Resources._Module)

    End Sub

    ''' <summary>
    ''' Setup with a new path. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetupFrameSlider()
        ' Both steps are 1, so every scroll step moves exactly one frame; Maximum is FrameCount -
        ' 1, so the slider value is a zero-based frame index, for example 0..19 for 20 frames.
        HScrollBarFrames.LargeChange = 1
        HScrollBarFrames.SmallChange = 1
        HScrollBarFrames.Minimum = 0
        HScrollBarFrames.Maximum = _framesHost.FrameCount - 1
        HScrollBarFrames.Value = _framesHost.ActiveFrameIndex
        HScrollBarFrames.FrameRange = _framesHost.ActiveFrameRange
        HScrollBarFrames.Invalidate()

        ' Refreshes the play buttons, the "n/m" label with its highlighted bar, and the timeline
        ' bars, so the whole toolbar reflects the newly bound frames host.
        SetButtonState()
        SetFrameLabel()

        SetupTimeChart()

    End Sub

#End Region

#Region "Time Graph"

    ''' <summary>
    ''' Builds the chart once: one Cartesian chart at 100% of the parent's width and 80% of its
    ''' height, one bar series positioned by X values, a linear X axis with only inner major ticks,
    ''' and a hidden Y axis. CleanGraph, SetupTimeChart, SetFrameLabel and the mouse handlers all
    ''' rely on Charts(0) and Series(0) created here.
    ''' </summary>
    Private Sub SetupGraph()
        ' Setup the chart control 
        chartTmeLine.Clear()
        Dim cartesianChart As NCartesianChart
        ' Reuses Charts(0) if a chart is still present after Clear; otherwise it adds a new
        ' Cartesian chart.
        If (chartTmeLine.Charts.Count = 0) Then
            cartesianChart = New NCartesianChart()
            chartTmeLine.Charts.Add(cartesianChart)
        Else
            cartesianChart = CType(chartTmeLine.Charts(0), NCartesianChart)
        End If
        cartesianChart.Dock = DockStyle.Fill
        cartesianChart.BoundsMode = BoundsMode.Stretch
        cartesianChart.ContentAlignment = ContentAlignment.MiddleCenter


        cartesianChart.Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), _
                                             New NLength(80, NRelativeUnit.ParentPercentage))
        cartesianChart.Visible = True
        chartTmeLine.Legends.Clear()
        ' The series list is cleared just before the Count test, so exactly one bar series is
        ' created, at index 0.
        chartTmeLine.Charts(0).Series.Clear()
        If (chartTmeLine.Charts(0).Series.Count = 0) Then
            Dim barSeries As NBarSeries = chartTmeLine.Charts(0).Series.Add(SeriesType.Bar)
            barSeries.BarShape = CType(5, BarShape)
            barSeries.BarWidth = New NLength(8, NGraphicsUnit.Point)
            barSeries.BarDepth = New NLength(2, NRelativeUnit.ParentPercentage)
            barSeries.WidthPercent = 50
            barSeries.DepthPercent = 100
            barSeries.BorderStyle.Width = New NLength(0)
            barSeries.DataLabelStyle.Visible = False
            barSeries.FillStyle = New NGradientFillStyle(GradientStyle.Vertical, GradientVariant.Variant1, Color.White, Color.FromArgb(0, 51, 153))
            ' Use X values for the bar series 
            barSeries.UseXValues = True
        End If

        ' axis config 
        Dim axis As NAxis = chartTmeLine.Charts(0).Axis(StandardAxis.PrimaryX)
        Dim scaleConfigurator As New NLinearScaleConfigurator()

        scaleConfigurator.LabelStyle.Offset = New NLength(-12, NGraphicsUnit.Point)
        scaleConfigurator.InnerMajorTickStyle.Offset = New NLength(-2, NGraphicsUnit.Point)
        scaleConfigurator.InnerMajorTickStyle.Length = New NLength(+2, NGraphicsUnit.Point)
        scaleConfigurator.InnerMajorTickStyle.Visible = True
        scaleConfigurator.InnerMinorTickStyle.Visible = False
        scaleConfigurator.OuterMajorTickStyle.Visible = False
        scaleConfigurator.OuterMinorTickStyle.Visible = False

        axis.ScaleConfigurator = scaleConfigurator

        ' set the y scale view
        chartTmeLine.Charts(0).Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(0, 7), True, True)

        ' Hide Y axis 
        chartTmeLine.Charts(0).Axis(StandardAxis.PrimaryY).Visible = False
    End Sub

    ''' <summary>
    ''' Empties the bar heights and X positions and resets the X view to 0..1, leaving an empty
    ''' timeline for the unbound state. EnableControls calls it, including during construction,
    ''' right after SetupGraph has created the series.
    ''' </summary>
    Private Sub CleanGraph()
        ' Clear the chart control 
        Dim barSeries As NBarSeries = CType(chartTmeLine.Charts(0).Series(0), NBarSeries)
        barSeries.Values.Clear()
        barSeries.XValues.Clear()

        ' set the x scale view
        chartTmeLine.Charts(0).Axis(StandardAxis.PrimaryX).View = New NRangeAxisView(New NRange1DD(0, 1), True, True)

        chartTmeLine.Refresh()

    End Sub

    ''' <summary>
    ''' Orange gradient that marks the active frame's bar; SetupTimeChart creates it on its first
    ''' run, and SetFrameLabel highlights a bar only once it exists.
    ''' </summary>
    Private _selFillStyle As NGradientFillStyle = Nothing
    ''' <summary>
    ''' False when every frame has the same time offset; the bars then use frame numbers 1..n, and
    ''' the hover tooltip reports the frame time as not valid.
    ''' </summary>
    Private _TimeLineValid As Boolean

    ''' <summary>
    ''' Places one bar per frame at its time offset from frame 0 and fits the X view to the first
    ''' and last positions. It also reapplies the color-scheme backgrounds and axis colors, which is
    ''' why UpdateColorScheme calls it.
    ''' </summary>
    Private Sub SetupTimeChart()
        ' Clear the chart control 
        Dim actPanel As NCartesianChart = CType(chartTmeLine.Charts(0), NCartesianChart)
        Dim numbPaging As NNumericAxisPagingView
        Dim barSeries As NBarSeries = CType(actPanel.Series(0), NBarSeries)

        ' setup fillstyle
        If _selFillStyle Is Nothing Then
            _selFillStyle = New NGradientFillStyle(GradientStyle.Vertical, GradientVariant.Variant1, Color.White, Color.Orange)
            barSeries.FillStyles.Clear()
        End If

        ' Colors come from m_mcColorScheme, which the ApplicationChanged handler assigns.
        chartTmeLine.BackgroundStyle.FillStyle = New NGradientFillStyle(GradientStyle.Horizontal, GradientVariant.Variant1, m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.PanelBackgroundHi), m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.Timeline))
        actPanel.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.Timeline))

        ' arraylistTimes holds the bar heights, which are all 10; arraylistTimesValues holds each
        ' bar's X position.
        Dim arraylistTimes As New ArrayList()
        Dim arraylistTimesValues As New ArrayList()

        ' setup the data points 

        _TimeLineValid = True

        Dim tmelist As New List(Of Double)


        Dim StartTime As Date
        Dim MyMinVar, MyMaxVar As Double
        Dim timespan As TimeSpan


        ' Without a frames host or an image, the existing bars stay as they are, and only the
        ' paging and axis colors below are refreshed.
        If (Not _framesHost Is Nothing) AndAlso _
            (Not _framesHost.Image Is Nothing) Then

            'get the max and min diff to 1. frame and check if times are valid

            Dim TmeVar As Double

            ' First pass: each frame's offset in seconds from frame 0, tracking the smallest and
            ' largest offset. For example, frames at +0 s, +0.5 s and +1.5 s give 0, 0.5 and 1.5,
            ' with min 0 and max 1.5; a frame dated before frame 0 gives a negative offset.
            For i As Integer = 0 To _framesHost.FrameCount - 1
                Dim frameTime As Date = CType(_framesHost.Image.Frame(i), QuavoFen.IQL.Engine.IMcFrame).Date
                ' Min and max start at 0 because frame 0's own offset is 0 by definition.
                If i = 0 Then
                    StartTime = frameTime
                    MyMinVar = 0
                    MyMaxVar = 0
                End If

                timespan = frameTime - StartTime

                TmeVar = timespan.TotalSeconds

                If MyMinVar > TmeVar Then
                    MyMinVar = TmeVar
                End If

                If MyMaxVar < TmeVar Then
                    MyMaxVar = TmeVar
                End If

                tmelist.Add(TmeVar)

            Next


            ' Equal min and max mean that every offset is the same, as with a single frame or
            ' identical timestamps, so there is no usable time axis.
            If (MyMinVar = MyMaxVar) Then
                _TimeLineValid = False
            End If

            Dim tmeMin As Double = Double.MaxValue
            Dim tmeMax As Double = Double.MinValue


            ' Second pass chooses each bar's X value and tracks the range for the axis view; with
            ' invalid times, three frames get X values 1, 2 and 3 and a view of 1..3.
            For i As Integer = 0 To _framesHost.FrameCount - 1

                ' Every bar has the same height, so frames are told apart only by X position.
                arraylistTimes.Add(CInt(10))
                Dim tmeValue As Double
                If _TimeLineValid Then
                    tmeValue = tmelist(i)
                Else
                    tmeValue = i + 1
                End If
                If (tmeMin > tmeValue) Then
                    tmeMin = tmeValue
                End If
                If (tmeMax < tmeValue) Then
                    tmeMax = tmeValue
                End If
                arraylistTimesValues.Add(tmeValue)
            Next
            ' Old points are removed first, so repeated calls, for example after a color change,
            ' do not pile up bars.
            barSeries.Values.Clear()
            barSeries.XValues.Clear()
            barSeries.Values.AddRange(arraylistTimes)
            barSeries.XValues.AddRange(arraylistTimesValues)
            ' set the x scale view
            actPanel.Axis(StandardAxis.PrimaryX).View = New NRangeAxisView(New NRange1DD(tmeMin, tmeMax), True, True)

        End If


        ' Disables axis paging so the X axis shows the view range set above.
        numbPaging = CType(actPanel.Axis(StandardAxis.PrimaryX).PagingView, NNumericAxisPagingView)
        numbPaging.Enabled = False

        SetColorToScaleConfigurator(CType(actPanel.Axis(StandardAxis.PrimaryX).ScaleConfigurator, NStandardScaleConfigurator))

        chartTmeLine.Refresh()

    End Sub
    ''' <summary>
    ''' Set Color from replacement given in Preferences to the scale configurator
    ''' </summary>
    ''' <param name="nsc">nevron chart scale configurator</param>
    ''' <remarks></remarks>
    Private Sub SetColorToScaleConfigurator(ByVal nsc As NStandardScaleConfigurator)

        ' The scheme's SliderAxis color is applied to the axis title, labels, ruler and inner
        ' major ticks, and major grid lines are hidden on the back wall.
        Dim mConvColor As Color = m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.SliderAxis)
        Dim nColor = New NColorFillStyle(mConvColor)

        'Title 
        nsc.Title.TextStyle.FillStyle = nColor
        'ArrayLabels
        nsc.LabelStyle.TextStyle.FillStyle = nColor
        'Ruler
        nsc.RulerStyle.BorderStyle.Color = mConvColor
        'Ticks
        nsc.InnerMajorTickStyle.LineStyle.Color = mConvColor
        'MajorGridTicks
        nsc.MajorGridStyle.SetShowAtWall(ChartWallType.Back, False)

    End Sub

    ''' <summary>
    ''' Detaches the options panel and drops the frames host, view and parent, then removes the
    ''' tooltips from the tree. Unlike SetParent(Nothing, Nothing), it does not disable the panel or
    ''' clear the graph.
    ''' </summary>
    Friend Sub Clear()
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
    ''' Updates the 1-based "index/total" label, the Apply-all button, and the orange highlight on
    ''' the active frame's bar.
    ''' </summary>
    Public Sub SetFrameLabel()
        If (_framesHost Is Nothing) Then Return

        Dim mybar As NBarSeries
        'set the active index 
        ' break the label if it is a too big sequence
        If _framesHost.FrameCount > 999 Then
            ' Above 999 frames, a line break goes after the slash; for example, index 999 of 1200
            ' shows " 1000/" on one line and "1200" on the next.
            LabelXActiveFrame.Text = " " & (_framesHost.ActiveFrameIndex + 1).ToString() & "/" & vbCrLf & _framesHost.FrameCount.ToString()
        Else
            LabelXActiveFrame.Text = " " & (_framesHost.ActiveFrameIndex + 1).ToString() & "/" & _framesHost.FrameCount.ToString()
        End If

        ' The button is visible only when the vbApplyAll bit is set in the VisibleButtons flags.
        ButtonXApplyAll.Visible = (_framesHost.VisibleButtons And eVisibleButtons.vbApplyAll) = eVisibleButtons.vbApplyAll
        ' The image and tooltip are updated only when the checked state actually differs from the
        ' frames host's UseActiveFrameRange.
        If ButtonXApplyAll.Checked <> _framesHost.UseActiveFrameRange Then
            ButtonXApplyAll.Checked = _framesHost.UseActiveFrameRange
            If ButtonXApplyAll.Checked Then
                ButtonXApplyAll.Image = My.Resources.Apply_all
            Else
                ButtonXApplyAll.Image = My.Resources.Apply_one
            End If
            _SuperTooltip.Image(ButtonXApplyAll) = ButtonXApplyAll.Image
        End If
        ' Clearing the per-bar styles before adding one keeps exactly one bar highlighted; the bar
        ' index equals the frame index because SetupTimeChart adds one bar per frame in order.
        mybar = CType(chartTmeLine.Charts(0).Series(0), NBarSeries)
        If Not _selFillStyle Is Nothing Then
            mybar.FillStyles.Clear()
            mybar.FillStyles.Add(CInt(_framesHost.ActiveFrameIndex), _selFillStyle)

            chartTmeLine.Refresh()

        End If


    End Sub
    ''' <summary>
    ''' Gets called when a new Index is selected from 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetActiveFrameIndex(ByVal Index As Integer)
        ' Writes the slider's current value to the frames host and refreshes the label; this is
        ' skipped while m_IgnoreChange is set, so slider updates driven by the view are not
        ' written back.
        If Not m_IgnoreChange Then
            If (_framesHost Is Nothing) Then Return
            _framesHost.ActiveFrameIndex = HScrollBarFrames.Value

            SetFrameLabel()
        End If
    End Sub

    Private Sub HScrollBarFrames_FrameRangeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HScrollBarFrames.FrameRangeChanged
        'set the new range in the sequence 
        If (_framesHost Is Nothing) Then Return
        ' Range edits on the slider go to the frames host; the opposite direction arrives through
        ' the view's VIEW_PROP_SEQUENCE_FRAME_RANGE event.
        _framesHost.ActiveFrameRange = HScrollBarFrames.FrameRange
    End Sub

#Region "Preview of frames while toolstip"

    ''' <summary>
    ''' Fired when the mouse is over a certain frame - here we setup the thumbnail view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HScrollBarFrames_MouseMoveOverIndex(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles HScrollBarFrames.MouseMoveOverIndex
        If (_framesHost Is Nothing) Then Return

        ' The hover preview goes through SetFrameTooltip with the hovered and previous index and
        ' no extra text; the step buttons are passed along with the slider.
        SetFrameTooltip(_framesHost.Image, e.NewValue, e.OldValue, "", _
                        MySuperTooltip, HScrollBarFrames, ButtonStepFwd, ButtonStepBack)
    End Sub

    Private Sub HScrollBarAdv1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBarFrames.ValueChanged
        ' Fires for every value change, whether from the user or from code; code-driven changes
        ' are filtered by m_IgnoreChange.
        SetActiveFrameIndex(1)
    End Sub

#End Region ' Preview

    ' use only one tooltip for one button and any pressed status
    Private Sub SetButTooltip(ByVal b As DevComponents.DotNetBar.ButtonX, ByVal playTxt As String)
        ' Each button keeps one tooltip whatever its state: checked shows the pressed image with
        ' the pause text, and unchecked shows the normal image with the given play text.
        If b.Checked Then
            _SuperTooltip.AddSuperTooltip(b, _
                               "DefName", b.PressedImage, _
                               My.Resources.sPausePlayback, "")
        Else
            _SuperTooltip.AddSuperTooltip(b, _
                                              "DefName", b.Image, _
                                              playTxt, "")
        End If
    End Sub

    Private Sub SetButtonState()
        'set the correct state for the buttons (playing etc)
        If (_view Is Nothing) Then Return

        ' Both buttons are recomputed from the view's playing state in each direction, so their
        ' checked state and tooltip follow the actual playback.
        ButtonPlayFwd.Checked = IsViewPlaying(_view, True)
        SetButTooltip(ButtonPlayFwd, My.Resources.sPlayForward)
        ButtonPlayBack.Checked = IsViewPlaying(_view, False)
        SetButTooltip(ButtonPlayBack, My.Resources.sPlayBackward)
    End Sub

    Private Sub ButtonPlayFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlayFwd.Click
        If (_view Is Nothing) Then Return
        ' Acts as a toggle: it pauses if the view is playing forward and starts forward playback
        ' otherwise, then resyncs both play buttons.
        Dim playState As Boolean = IsViewPlaying(_view, True)
        If playState Then
            PauseView(_view)
        Else
            _view.SequencePlayForward()
        End If
        SetButtonState()
    End Sub

    Private Sub _view_PropertyChanged1(ByVal lPropertyDispID As mcViewPropertyDispID) Handles _view.PropertyChanged

        ' During playback, the active frame change moves the slider, label and buttons;
        ' m_IgnoreChange is set around the slider write, and the Finally clears it even when an
        ' exception is swallowed.
        If lPropertyDispID = mcViewPropertyDispID.VIEW_PROP_SEQUENCE_ACTIVE_FRAME_TIME Then
            Try
                If Not _framesHost Is Nothing Then
                    m_IgnoreChange = True
                    HScrollBarFrames.Value = _framesHost.ActiveFrameIndex
                    SetFrameLabel()
                    'check if in playback + toggle buttons
                    SetButtonState()
                End If
            Catch ex As Exception

            Finally
                m_IgnoreChange = False
            End Try
        End If

        If lPropertyDispID = mcViewPropertyDispID.VIEW_PROP_SEQUENCE_FRAME_RANGE Then
            ' The slider takes the view's range and is invalidated so the range marks redraw.
            HScrollBarFrames.FrameRange = _view.SequenceFrameRange
            HScrollBarFrames.Invalidate()
        End If


    End Sub

    Private Sub ButtonStepFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStepFwd.Click
        If (_view Is Nothing) Then Return
        ' After stepping the view, SetActiveFrameIndex copies the slider value to the frames host
        ' and refreshes the label, and the play buttons are then resynced.
        _view.SequenceStepForward(0)
        'trigger event for label position
        SetActiveFrameIndex(1)
        SetButtonState()
    End Sub

    Private Sub ButtonStepBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStepBack.Click
        If (_view Is Nothing) Then Return
        _view.SequenceStepBackward(0)
        'trigger event for label position
        SetActiveFrameIndex(1)
        SetButtonState()
    End Sub

    Private Sub ButtonGoToBeginning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGoToBeginning.Click
        'go to first frame and not the beginning of seq.
        If (_framesHost Is Nothing) Then Return
        ' Jumps to frame index 0 rather than to the start of the active frame range.
        _framesHost.ActiveFrameIndex = 0
        SetButtonState()
    End Sub

    Private Sub ButtonGoToEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGoToEnd.Click
        'go to last frame and not the end of seq.
        If (_framesHost Is Nothing) Then Return
        ' The last frame index is FrameCount - 1, matching the slider's Maximum.
        _framesHost.ActiveFrameIndex = _framesHost.FrameCount - 1
        SetButtonState()
    End Sub

    Private Sub ButtonPlayBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlayBack.Click
        ' Same toggle as forward playback, with the direction flag false.
        Dim playState = IsViewPlaying(_view, False)
        If playState Then
            PauseView(_view)
        Else
            _view.SequencePlayBackward()
        End If

        SetButtonState()
    End Sub

#End Region ' Buttons

#Region "Bind to Ribbon / Options"

    Private Sub ButtonXMoveToRibbon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXMoveToRibbon.Click
        ' The toolbar-type handlers only set the parent's ToolbarType, so they need _parent to be
        ' bound.
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarRibbon
    End Sub

    Private Sub ButtonOptions_PopupClose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOptions.PopupClose
        ' The options panel is bound only while its popup is open; closing the popup releases its
        ' references to the view and the frames host.
        rbSeqOptions.SetParent(Nothing, Nothing)
    End Sub

    Private Sub ButtonOptions_PopupShowing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOptions.PopupShowing
        rbSeqOptions.SetParent(_view, _framesHost)
    End Sub

    Private Sub ButtonXApplyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonXApplyAll.Click
        If Not _framesHost Is Nothing Then
            ' Writes the opposite of Checked to the frames host; SetFrameLabel then sees the
            ' mismatch and updates the checked state, image and tooltip together.
            _framesHost.UseActiveFrameRange = Not ButtonXApplyAll.Checked
            SetFrameLabel()
        End If
    End Sub

    Private Sub MoveToRibbom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarOnScreen
    End Sub

    Private Sub ButtonItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem1.Click
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarRibbon
    End Sub

    Private Sub ButtonItemAdvSeqToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' m_panels_ControlRemoved switches back to the ribbon if the AdvSeqToolbar panel is
        ' removed while this type is active.
        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarAdvSeq4
    End Sub


#End Region

#Region "Helper"

    ''' <summary>
    ''' Enable/Disable all controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableControls()
        ' Bound when a parent is present; unbinding also empties the timeline and resets the label
        ' to "1/1".
        Dim enable As Boolean = (Not _parent Is Nothing)
        PanelExFill.Enabled = enable
        If Not enable Then
            CleanGraph()
            LabelXActiveFrame.Text = "1/1"
        End If
    End Sub

#End Region

    Private Sub ButtonItemDecoration_Click(sender As Object, e As System.EventArgs) Handles ButtonItemDecoration.Click

        _parent.ToolbarType = mcseqToolbarType.mcseqToolbarAdvSeq3

    End Sub

    ''' <summary>
    ''' The order matters: InitializeComponent creates the chart, SetupGraph builds its series, and
    ''' SetParent(Nothing, Nothing) then runs CleanGraph on that series and returns before touching
    ''' _SuperTooltip, which is assigned last.
    ''' </summary>
    Public Sub New()

        ' The license is unlocked, set and locked again before any chart control is created.
        Nevron.NLicenseManager.Instance.LockLicense = False
        'Here you need to enter the string containing the license data
        Nevron.NLicenseManager.Instance.SetLicense(New Nevron.NLicense("NEVRON-LICENSE-KEY-PLACEHOLDER"))
        Nevron.NLicenseManager.Instance.LockLicense = True

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetupGraph()
        SetParent(Nothing, Nothing)
        _SuperTooltip = MySuperTooltip
    End Sub

#Region "TimeLine - vcr tracking"


    ''' <summary>
    ''' Assigned by ApplicationChanged; its PreferredColorsChanged event redraws the timeline in the
    ''' new colors.
    ''' </summary>
    Private WithEvents m_mcColorScheme As McColorScheme

    ''' <summary>
    ''' Watched for the removal of the advanced sequence toolbar panel.
    ''' </summary>
    Private WithEvents m_panels As McPanels


    ''' <summary>
    ''' Convert from mouseposition and check if it is within the frame area
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <param name="ClampToScale"></param>
    ''' <param name="vecScalePoint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertMouseToScale(ByVal x As Long, ByVal y As Long, ByVal ClampToScale As Boolean, _
                                         ByRef vecScalePoint As Nevron.GraphicsCore.NVector2DD) As Boolean

        'Look for pixel position relative to XScale object
        Dim Axis As NAxis = chartTmeLine.Charts(0).Axis(StandardAxis.PrimaryX)

        ' Maps a pixel point to X/Y scale values through the primary axes and returns False when
        ' the transform fails; with ClampToScale, X is held inside the X view range (for example,
        ' 2.0 becomes 1.5 on a 0..1.5 view) and Y is set to 0.
        Dim mausXY As New Nevron.GraphicsCore.NPointF(x, y)

        Dim vptToScale As New NViewToScale2DTransformation(chartTmeLine.View.Context, chartTmeLine.Charts(0), Fix(StandardAxis.PrimaryX), Fix(StandardAxis.PrimaryY))

        Dim retVal As Boolean

        retVal = vptToScale.Transform(mausXY, vecScalePoint)

        If retVal = True Then
            If ClampToScale = True Then
                vecScalePoint.X = Axis.Scale.ViewRange.GetValueInRange(vecScalePoint.X)
                vecScalePoint.Y = 0
            End If
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Left down corresponds to basic form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chartTmeLine_MouseDown(sender As Object, _
                                       e As System.Windows.Forms.MouseEventArgs) Handles chartTmeLine.MouseDown

        ' Only the left button is handled; the point is converted with clamping into the local
        ' vScale.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        Dim vScale As Nevron.GraphicsCore.NVector2DD = Nothing

        vScale = Nothing


        ConvertMouseToScale(e.X, e.Y, True, vScale)

    End Sub
    ''' <summary>
    ''' returns the frame to a given times
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFrameNumberFromTime(value As Double) As Int32

        ' Returns the index of the bar whose X value is nearest to value. Because of the strict
        ' "<", ties keep the lower index, and an empty series returns 0. For X values 0, 0.5 and
        ' 1.5 and a value of 1.1, the differences are 1.1, 0.6 and 0.4, so the result is 2.
        Dim barSeries As NBarSeries = CType(chartTmeLine.Charts(0).Series(0), NBarSeries)
        Dim tmearray As NDataSeriesDouble = barSeries.XValues


        GetFrameNumberFromTime = 0
        Dim MinVar As Double = Double.MaxValue
        Dim vardiff As Double


        For i As Int32 = 0 To tmearray.Count - 1
            'find min
            vardiff = Math.Abs((tmearray(i) - value))
            If (vardiff < MinVar) Then
                MinVar = vardiff
                GetFrameNumberFromTime = i
            End If
        Next


    End Function

    ''' <summary>
    ''' set the mySuperTooltip provided as a parameter
    ''' the sender object holds the parameters
    ''' </summary>
    ''' <param name="mSuperTooltip"></param>
    ''' <param name="sender"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetTimeLineTooltip(ByVal mSuperTooltip As SuperTooltipContainer, ByRef sender As Object) As Boolean

        ' Converts the current cursor position into sender's client coordinates through a
        ' late-bound PointToClient call, so sender must be a control. Conversion is unclamped, so
        ' no tooltip is set when the conversion fails; failures raise a message box.
        Dim mycursor As Drawing.Point
        Dim vscal As Nevron.GraphicsCore.NVector2DD = Nothing
        Dim tmetext As String


        Try

            mycursor = sender.PointToClient(Cursor.Position)
            vscal = Nothing


            If (_framesHost Is Nothing) = False Then


                'check if there is a bar to take into account
                If ConvertMouseToScale(mycursor.X, mycursor.Y, False, vscal) Then

                    Dim bar As NBarSeries = CType(chartTmeLine.Charts(0).Series(0), NBarSeries)
                    Dim timearray As NDataSeriesDouble = bar.XValues

                    Dim frame As Int32 = GetFrameNumberFromTime(vscal.X)
                    ' The relative time comes from the bar's X value, which is in seconds only
                    ' when _TimeLineValid is True; the absolute time is the frame's date shown in
                    ' local time.
                    If (_TimeLineValid) AndAlso (_framesHost.Image Is Nothing = False) Then
                        tmetext = "<b>" & My.Resources.sFrameTime & ": </b><br/>" _
                            & QuavoFen.Controls.Common.Vb.Common.FormatTime(_framesHost.Image.Frame(frame).Date.ToLocalTime) & "<br/><b>" _
                            & My.Resources.sRelativeTime & ": </b>" & timearray(frame).ToString & " s"
                    Else
                        tmetext = My.Resources.sFrametimeisnotvalid
                    End If
                    SetFrameTooltip(_framesHost.Image, frame, 0, tmetext, _
                                    mSuperTooltip, sender, Nothing, Nothing)

                End If
            End If
            Return True

        Catch ex As Exception
            MsgBox("Error " & Err.Number & " (" & Err.Description & ") in procedure SetTimeLineTooltip of SeqToolBarDialog")
        End Try
    End Function

    Private Sub chartTmeLine_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chartTmeLine.MouseMove
        ' The tooltip is rebuilt on every mouse move over the chart.
        Call SetTimeLineTooltip(MySuperTooltip, chartTmeLine)
    End Sub

    Private Sub chartTmeLine_MouseUp(sender As Object, _
                                     e As System.Windows.Forms.MouseEventArgs) Handles chartTmeLine.MouseUp

        'Changed now the scale selection

        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' Uses the current cursor position rather than e.X and e.Y, converted to the chart's
        ' client coordinates.
        Dim mycursor As Drawing.Point = sender.PointToClient(Cursor.Position)

        Dim vscal As Nevron.GraphicsCore.NVector2DD = Nothing
        Dim frame As Int32

        vscal = Nothing

        If (_framesHost Is Nothing) Then Exit Sub

        ' Unclamped conversion: when it fails, the release is ignored; otherwise the nearest frame
        ' becomes the active frame.
        If ConvertMouseToScale(mycursor.X, mycursor.Y, False, vscal) = False Then
            Exit Sub
        End If
        frame = GetFrameNumberFromTime(vscal.X)

        _framesHost.ActiveFrameIndex = frame

    End Sub

#End Region

#Region "Color Schemes"

    Private Sub UpdateColorScheme()

        ' Rebuilding the time chart reapplies all scheme colors, and the slider is invalidated so
        ' it repaints in the new colors.
        SetupTimeChart()
        HScrollBarFrames.Invalidate()
    End Sub

    Private Sub m_mcColorScheme_PreferredColorsChanged(ByVal preferredColors As System.Collections.Generic.Dictionary(Of McColorScheme.McPreferredColors, System.Drawing.Color)) _
        Handles m_mcColorScheme.PreferredColorsChanged
        UpdateColorScheme()
    End Sub

    Private Sub SeqToolbarDialog_ApplicationChanged(ByVal mcApplication As McApplication) Handles Me.ApplicationChanged
        If Not mcApplication Is Nothing Then
            ' Assigning the WithEvents fields subscribes to color and panel events; a Nothing
            ' application clears only the color scheme and keeps m_panels.
            m_mcColorScheme = mcApplication.ColorScheme

            m_panels = mcApplication.Panels

            chartTmeLine.BackgroundStyle.FillStyle = New NGradientFillStyle(GradientStyle.Horizontal, _
                                                       GradientVariant.Variant1, _
                                                       m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.PanelBackgroundHi), _
                                                       m_mcColorScheme.PreferredColors(McColorScheme.McPreferredColors.Timeline))
        Else
            m_mcColorScheme = Nothing
        End If
    End Sub

    Private Sub m_panels_ControlRemoved(control As System.Windows.Forms.Control, key As System.String) Handles m_panels.ControlRemoved
        ' Removing an AdvSeqToolbar panel drops AdvSeq4 back to the ribbon, and clearing m_panels
        ' stops further ControlRemoved events.
        If key.Contains("AdvSeqToolbar") Then
            If Not _parent Is Nothing Then
                If _parent.ToolbarType = mcseqToolbarType.mcseqToolbarAdvSeq4 Then _parent.ToolbarType = mcseqToolbarType.mcseqToolbarRibbon
            End If
            m_panels = Nothing
        End If
    End Sub
#End Region

End Class
