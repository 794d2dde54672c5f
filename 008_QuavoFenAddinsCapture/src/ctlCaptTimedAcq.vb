' Edits the time-lapse settings of a capture add-in: frame count, interval between frames, a
' fastest-possible mode and movie output, all kept on an McAddInCaptureControls object. The
' interval is shown both as hour, minute, second and millisecond spinners and as a slider on a
' base-10 logarithmic scale, and ConvertScrollTime translates between the two. Spinner and slider
' edits are not written at once; they restart a WinForms timer whose tick calls RefreshControls,
' which parses the spinners into the stored interval and re-syncs the slider and the
' total-duration label. The m_bIgnoreControls flag is raised whenever code sets controls itself,
' so their change handlers don't feed values back. Refresh must run before editing, since
' InitControls loads the controls and caches the slider maximum that the reverse conversion relies
' on.
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application.InteropSvcs
Imports DevComponents.DotNetBar


''' <summary>
''' The fixed GUID gives the control a stable COM identity across builds.
''' </summary>
<Runtime.InteropServices.Guid("398778BA-9E80-438F-97F8-81762989893B")> _
Public Class ctlCaptTimedAcq
    Inherits CaptureSubPanel

    ' Used to keep track of the number of frames in burst mode (now fast frame mode)
    Private m_NumFrames As Integer

    ''' <summary>
    ''' These references are released on Disposed; m_CaptDevice is what CaptDevice_AttributeChanged
    ''' compares each event's device against, by reference.
    ''' </summary>
    Private m_Capture As McCapture
    Private m_CaptDevice As McCaptDevice
    Private m_CaptAttrs As McCaptDevAttributes
    ''' <summary>
    ''' Starts True, so device attribute events are dropped until TimeDelayedSet clears it after a
    ''' refresh.
    ''' </summary>
    Private m_bIgnoreCaptAttrEvents As Boolean = True   ' Default to ignore events

    ''' <summary>
    ''' Raised while code sets spinners, checkboxes or the slider itself, so their ValueChanged and
    ''' CheckedChanged handlers exit instead of writing back or restarting the timer.
    ''' </summary>
    Private m_bIgnoreControls As Boolean = True
    ''' <summary>
    ''' Debounce timer: no Interval is set here, so the WinForms default of 100 ms applies; each
    ''' edit restarts it and the tick commits the interval once.
    ''' </summary>
    Private WaitTimer As System.Windows.Forms.Timer = New System.Windows.Forms.Timer

    Public Sub New()
        MyBase.New()

        m_bIgnoreCaptAttrEvents = True
        m_bIgnoreControls = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Attached at runtime rather than with Handles; the tick is what commits debounced
        ' interval edits.
        AddHandler WaitTimer.Tick, AddressOf TimeDelayedSet
    End Sub

    ''' <summary>
    ''' Declared WithEvents so MultiFrameAcquire can be handled; every setting on this panel is read
    ''' from and written to this object.
    ''' </summary>
    Private WithEvents m_CaptControls As McAddInCaptureControls

    ''' <summary>
    ''' Reloads every control from m_CaptControls before repainting, so a pending spinner or slider
    ''' edit is replaced by the stored values.
    ''' </summary>
    Public Overrides Sub Refresh()
        InitControls()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Holds the interval as a DateTime whose time-of-day is the interval; only its Hour to
    ''' Millisecond parts are used.
    ''' </summary>
    Private m_IntervalMS As DateTime
    Private m_iScrollValue As Integer

    ''' <summary>
    ''' Loads every control from m_CaptControls with the guard raised, sets spinner and slider
    ''' ranges and tooltips, then clears the guard.
    ''' </summary>
    Private Sub InitControls()
        m_bIgnoreControls = True

        ' A minimum of 2 keeps CalculateDuration's (numFrames - 1) factor at least 1.
        McNumUpDnNumFrames.Minimum = 2
        McNumUpDnNumFrames.Maximum = 1000000
        McNumUpDnNumFrames.Increment = 1
        McNumUpDnNumFrames.Value = m_CaptControls.Frames
        SetSuperToolTip(McNumUpDnNumFrames, My.Resources.SuperToolTips.sNumFrames, Nothing, My.Resources.SuperToolTips.sNumFramesInfo, Nothing)

        chkFastestPossible.Checked = m_CaptControls.CaptOption("HiSpeedStream")
        SetSuperToolTip(chkFastestPossible, My.Resources.SuperToolTips.sFastestPossible, Nothing, My.Resources.SuperToolTips.sFastestPossibleInfo, Nothing)

        ' The fast-frame count is only displayed in a label, never edited here.
        m_NumFrames = m_CaptControls.FastFramesCount()
        chkMovieAcquire.Checked = m_CaptControls.CaptOption("Movie")
        SetSuperToolTip(chkMovieAcquire, My.Resources.SuperToolTips.sEnableMovieAcquire, Nothing, My.Resources.SuperToolTips.sEnableMovieAcquireInfo, Nothing)

        lblNumFastFrames.Text = m_NumFrames

        McNumUpDnMSecs.Value = m_CaptControls.Timed.Millisecond
        McNumUpDnMSecs.Minimum = 0
        McNumUpDnMSecs.Maximum = 999
        SetSuperToolTip(McNumUpDnMSecs, My.Resources.SuperToolTips.sTimeInterval, Nothing, My.Resources.SuperToolTips.sTimeIntervalInfo, Nothing)

        McNumUpDnSecs.Value = m_CaptControls.Timed.Second
        McNumUpDnSecs.Minimum = 0
        McNumUpDnSecs.Maximum = 59
        SetSuperToolTip(McNumUpDnSecs, My.Resources.SuperToolTips.sTimeInterval, Nothing, My.Resources.SuperToolTips.sTimeIntervalInfo, Nothing)

        McNumUpDnMins.Value = m_CaptControls.Timed.Minute
        McNumUpDnMins.Minimum = 0
        McNumUpDnMins.Maximum = 59
        SetSuperToolTip(McNumUpDnMins, My.Resources.SuperToolTips.sTimeInterval, Nothing, My.Resources.SuperToolTips.sTimeIntervalInfo, Nothing)

        McNumUpDnHours.Value = m_CaptControls.Timed.Hour()
        McNumUpDnHours.Minimum = 0
        McNumUpDnHours.Maximum = 23
        SetSuperToolTip(McNumUpDnHours, My.Resources.SuperToolTips.sTimeInterval, Nothing, My.Resources.SuperToolTips.sTimeIntervalInfo, Nothing)

        ' In fastest-possible mode the four interval spinners are disabled, and SetTotalTime uses
        ' a fixed per-frame time instead.
        Dim bEnableTimeValues As Boolean = Not chkFastestPossible.Checked
        McNumUpDnMSecs.Enabled = bEnableTimeValues
        McNumUpDnSecs.Enabled = bEnableTimeValues
        McNumUpDnMins.Enabled = bEnableTimeValues
        McNumUpDnHours.Enabled = bEnableTimeValues

        Dim iSTime As Integer
        Dim dSTime As Double
        ' A 0 ms input takes the zero branch and yields scroll 0 (log10 of 1), so the slider's low
        ' end stands for 1 ms.
        ConvertScrollTime(dSTime, iSTime, 0, True)
        sldTimeInterval.Minimum = iSTime

        ' Must follow the spinner Maximum settings: 999 + 59*1000 + 59*60000 + 23*3600000 =
        ' 86,399,999 ms, the largest interval the spinners can show.
        dSTime = McNumUpDnMSecs.Maximum + McNumUpDnSecs.Maximum * 1000 + McNumUpDnMins.Maximum * 60 * 1000 + McNumUpDnHours.Maximum * 60 * 60 * 1000
        ' bSetMax caches the pair: log10(86,399,999)*100 is about 793.65, which rounds to 794, so
        ' _iIntervalMsMax = 794 and _dIntervalMsMax = 86,399,999.
        ConvertScrollTime(dSTime, iSTime, 0, True, True)
        sldTimeInterval.Maximum = iSTime

        ' Places the current interval on the log scale, e.g. 2,500 ms gives log10(2500)*100 of
        ' about 339.8, so slider 340.
        dSTime = ConvertDateToMSec(m_CaptControls.Timed)
        ConvertScrollTime(dSTime, iSTime, 0, True)
        sldTimeInterval.Value = iSTime
        SetSuperToolTip(sldTimeInterval, My.Resources.SuperToolTips.sTimeInterval, Nothing, My.Resources.SuperToolTips.sTimeIntervalInfo, Nothing)


        SetTotalTime()

        ' Assumes the control sits two levels below an McCapturePanel; the implicit cast throws if
        ' the grandparent is another type.
        Dim parentPnl As McCapturePanel = Me.Parent.Parent
        parentPnl.bxTimeLapse.Text = My.Resources.Resources.sTimeLapseOptions
        ' Clearing the guard here lets later user edits reach the handlers.
        m_bIgnoreControls = False
        ' Default values for the forms
        SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
    End Sub

    ''' <summary>
    ''' Commits the spinners: builds an H:M:S.mmm string, parses it into Timed, then mirrors it onto
    ''' the slider, movie checkbox, duration label and fast-frame count.
    ''' </summary>
    Public Sub RefreshControls()
        ' Zero-padding matters: 45 ms must become ".045", because ".45" would parse as 450 ms.
        Dim msString As String = Format(McNumUpDnMSecs.Value, "000")
        Dim newTime As String = McNumUpDnHours.Value & ":" & McNumUpDnMins.Value & ":" & McNumUpDnSecs.Value & "." & msString

        ' DateTime.Parse attaches today's date; only the time-of-day parts are read back, and
        ' CalculateDuration subtracts that day's midnight.
        m_CaptControls.Timed() = DateTime.Parse(newTime)

        m_IntervalMS = m_CaptControls.Timed()
        ' The guard keeps the slider assignment from running sldTimeInterval_ValueChanged, which
        ' would rewrite the spinners from the rounded log value and restart the timer.
        m_bIgnoreControls = True
        ConvertScrollTime(ConvertDateToMSec(m_IntervalMS), m_iScrollValue, 0, True)
        sldTimeInterval.Value = m_iScrollValue
        m_bIgnoreControls = False
        chkMovieAcquire.Checked = m_CaptControls.CaptOption("Movie")
        SetTotalTime()
        m_NumFrames = m_CaptControls.FastFramesCount()
        lblNumFastFrames.Text = m_NumFrames
    End Sub
    ''' <summary>
    ''' The upper end of the slider range, cached by ConvertScrollTime when bSetMax is passed; the
    ''' reverse conversion clamps to it.
    ''' </summary>
    Private _dIntervalMsMax As Double
    Private _iIntervalMsMax As Double

    ''' <summary>
    ''' Maps between milliseconds and slider units, where units = round(100 * log10(ms)); bToScroll
    ''' picks the direction, and both values are ByRef so one call serves either way.
    ''' </summary>
    Private Sub ConvertScrollTime(ByRef dTimeInMSec As Double, ByRef iScrollTime As Integer, ByVal iPrecision As Integer, ByVal bToScroll As Boolean, Optional ByVal bSetMax As Boolean = False)
        If bToScroll Then
            ' Create power of 10 value
            Dim dPower As Double
            If dTimeInMSec <> 0 Then
                dPower = Math.Log10(dTimeInMSec)
                dPower = dPower * 100
                ' CInt rounds to the nearest integer, e.g. 1,000 ms gives exactly 300 and 1,500 ms
                ' gives 317.6, so 318.
                iScrollTime = CInt(dPower)
                If bSetMax Then
                    Me._dIntervalMsMax = dTimeInMSec
                    Me._iIntervalMsMax = iScrollTime
                End If
            Else
                Dim dPrecision As Double
                If iPrecision > 0 Then
                    dPrecision = 10 ^ iPrecision
                Else
                    dPrecision = 1.0
                End If
                ' Zero has no logarithm, so it maps to log10(1/10^precision): 0 with precision 0,
                ' and -200 with precision 2.
                dPower = 1 / dPrecision
                dPower = Math.Log10(dPower)
                dPower = dPower * 100
                iScrollTime = CInt(dPower)
            End If
        Else
            Dim dMSec As Double
            ' Get millisec
            If iScrollTime >= Me._iIntervalMsMax Then
                dMSec = Me._dIntervalMsMax
            Else
                ' Inverts the log mapping, e.g. 300 gives 1,000 ms and 301 about 1,023.3 ms; steps
                ' grow with the value, so fine control stays at short intervals.
                dMSec = 10 ^ (iScrollTime / 100)

            End If

            ' Set precision
            If iPrecision > 0 Then
                Dim dPrecision As Double
                Dim dValue As Double
                Dim dRounded As Double

                ' Truncates rather than rounds to iPrecision decimals, e.g. 1,023.29 with
                ' precision 1 gives 1,023.2; every call here passes 0, so this block is skipped.
                dPrecision = 10 ^ iPrecision
                dValue = dMSec * dPrecision
                dRounded = Math.Truncate(dValue)
                dMSec = dRounded / dPrecision
            End If

            ' Output data
            dTimeInMSec = dMSec
        End If
    End Sub

    ' Calculates the duration using the time interval between frames considering that NumFrames cannot be 0 otherwise the result will be time between frames
    Private Function CalculateDuration(ByVal time As DateTime, ByVal numFrames As Integer) As TimeSpan
        Dim period As TimeSpan
        Dim newTime As DateTime
        newTime = time
        ' Subtracting the same date's midnight leaves only the time-of-day, so the date attached
        ' by DateTime.Parse drops out.
        Dim zeroTime As New DateTime(time.Year, time.Month, time.Day)
        period = newTime - zeroTime
        Dim durationValue As TimeSpan
        ' N frames span N-1 intervals, e.g. 2.5 s with 10 frames gives 9 × 2.5 = 22.5 s.
        durationValue = New TimeSpan(period.Ticks * (numFrames - 1))

        Return durationValue
    End Function
    ' Converting the Date into milliseconds as Double
    Private Function ConvertDateToMSec(ByVal time As DateTime) As Double
        ' Only the time-of-day parts count, e.g. 01:02:03.045 gives 3,600,000 + 120,000 + 3,000 +
        ' 45 = 3,723,045 ms.
        Dim dMilliSecs As Double
        dMilliSecs = time.Millisecond
        dMilliSecs += time.Second * 1000
        dMilliSecs += time.Minute * 60 * 1000
        dMilliSecs += time.Hour * 60 * 60 * 1000

        Return dMilliSecs
    End Function
    ' Converting from millisecond to Date
    Private Function ConvertMSecToDate(ByVal time As Double) As DateTime
        ' A new DateTime is the minimum value at midnight; adding the span puts the interval into
        ' the time-of-day, and anything of 24 h or more rolls into the day.
        Dim zeroTime As New DateTime
        Dim ts As TimeSpan = TimeSpan.FromMilliseconds(time)
        zeroTime = zeroTime.Add(ts)
        Return zeroTime
    End Function

    Private Sub sldTimeInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldTimeInterval.ValueChanged
        If m_bIgnoreControls Then

            Exit Sub

        End If
        Dim dMSec As Double
        Dim iScroll As Integer = sldTimeInterval.Value
        ' The scroll value goes in, and dMSec comes back through the ByRef parameter.
        ConvertScrollTime(dMSec, iScroll, 0, False)
        Me.m_IntervalMS = ConvertMSecToDate(dMSec)
        ' The guard stops the four spinner handlers from restarting the timer on each assignment;
        ' the timer is restarted once below.
        m_bIgnoreControls = True
        McNumUpDnHours.Value = m_IntervalMS.Hour()
        McNumUpDnMins.Value = m_IntervalMS.Minute()
        McNumUpDnSecs.Value = m_IntervalMS.Second()
        McNumUpDnMSecs.Value = m_IntervalMS.Millisecond()
        m_bIgnoreControls = False
        ' Stop then Start resets the countdown, so TimeDelayedSet commits the interval only after
        ' the slider has been still for one timer interval.
        WaitTimer.Stop()
        WaitTimer.Start()

    End Sub
    Private Sub SetTotalTime()
        Dim duration As TimeSpan
        ' Fastest-possible mode ignores the stored interval and uses 1,450,000 ticks (145 ms) per
        ' frame.
        If chkFastestPossible.Checked Then
            duration = CalculateDuration(New Date(1450000), McNumUpDnNumFrames.Value)
        Else
            duration = CalculateDuration(m_CaptControls.Timed, McNumUpDnNumFrames.Value)
        End If

        ' Days are shown only when the total reaches a day, e.g. "1.02:03:04.005"; otherwise the
        ' label reads "02:03:04.005".
        If duration.Days > 0 Then
            lblDurationTime.Text = String.Format("{0}.{1:00}:{2:00}:{3:00}.{4:000}", duration.Days, duration.Hours, duration.Minutes, duration.Seconds, duration.Milliseconds)
        Else
            lblDurationTime.Text = String.Format("{0:00}:{1:00}:{2:00}.{3:000}", duration.Hours, duration.Minutes, duration.Seconds, duration.Milliseconds)
        End If
    End Sub
    Private Sub McNumUpDnNumFrames_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnNumFrames.ValueChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        ' The frame count is written at once, unlike the interval, since no string parse or slider
        ' has to be kept in step.
        m_CaptControls.Frames() = McNumUpDnNumFrames.Value
        SetTotalTime()

    End Sub

    ''' <summary>
    ''' Writes the high-speed option, enables the interval spinners only while it is off, then calls
    ''' RefreshControls so the duration label switches formula.
    ''' </summary>
    Private Sub chkEnableBurst_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFastestPossible.CheckedChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        m_CaptControls.CaptOption("HiSpeedStream") = chkFastestPossible.Checked
        Dim bEnableTimeValues As Boolean = Not chkFastestPossible.Checked
        McNumUpDnMSecs.Enabled = bEnableTimeValues
        McNumUpDnSecs.Enabled = bEnableTimeValues
        McNumUpDnMins.Enabled = bEnableTimeValues
        McNumUpDnHours.Enabled = bEnableTimeValues
        RefreshControls()
    End Sub

    ''' <summary>
    ''' Like the other three spinner handlers, this only restarts the debounce timer; the value
    ''' reaches Timed when TimeDelayedSet runs RefreshControls.
    ''' </summary>
    Private Sub McNumUpDnMSecs_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnMSecs.ValueChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        WaitTimer.Stop()
        WaitTimer.Start()

    End Sub

    Private Sub McNumUpDnSecs_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnSecs.ValueChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        WaitTimer.Stop()
        WaitTimer.Start()

    End Sub

    Private Sub McNumUpDnMins_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnMins.ValueChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        WaitTimer.Stop()
        WaitTimer.Start()

    End Sub

    Private Sub McNumUpDnHours_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnHours.ValueChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        WaitTimer.Stop()
        WaitTimer.Start()

    End Sub

    ''' <summary>
    ''' Written at once; movie mode affects no other control here.
    ''' </summary>
    Private Sub chkMovieAcquire_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMovieAcquire.CheckedChanged
        If m_bIgnoreControls Then
            Exit Sub
        End If
        m_CaptControls.CaptOption("Movie") = chkMovieAcquire.Checked
    End Sub

    ''' <summary>
    ''' Re-reads the movie option when a multi-frame acquisition is signalled; with the guard down,
    ''' a change to the checkbox also runs chkMovieAcquire_CheckedChanged, which writes the same
    ''' value back.
    ''' </summary>
    Private Sub m_CaptControls_MultiFrameAcquire(ByVal NumFrames As Integer) Handles m_CaptControls.MultiFrameAcquire
        chkMovieAcquire.Checked = m_CaptControls.CaptOption("Movie")
    End Sub

    ''' <summary>
    ''' Copies each setting's True-argument (reset) value into the current setting and its control.
    ''' The guard is not raised, so the frame, time-spinner and fastest-checkbox handlers run as
    ''' each control is set, and the final RefreshControls commits the spinners without waiting for
    ''' the timer.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        m_CaptControls.CaptOption("Movie") = m_CaptControls.CaptOption("Movie", True)
        chkMovieAcquire.Checked = m_CaptControls.CaptOption("Movie", True)
        m_CaptControls.Frames = m_CaptControls.Frames(True)
        McNumUpDnNumFrames.Value = m_CaptControls.Frames(True)
        m_CaptControls.Timed = m_CaptControls.Timed(True)
        McNumUpDnMSecs.Value = m_CaptControls.Timed(True).Millisecond()
        McNumUpDnSecs.Value = m_CaptControls.Timed(True).Second()
        McNumUpDnMins.Value = m_CaptControls.Timed(True).Minute()
        McNumUpDnHours.Value = m_CaptControls.Timed(True).Hour()
        m_CaptControls.CaptOption("HiSpeedStream") = m_CaptControls.CaptOption("HiSpeedStream", True)
        chkFastestPossible.Checked = m_CaptControls.CaptOption("HiSpeedStream", True)
        RefreshControls()
    End Sub

    '*******************************************************************************
    '; CaptDevice_AttributeChanged
    '
    ';Description: Attribute changed on capture device. If parameter is some of 
    ';             current Time Lapse related attributes it update UI accordingly.
    '             All other events are ignored.
    '
    '-------------------------------------------------------------------------------
    Private Sub CaptDevice_AttributeChanged(ByVal CaptDevice As QuavoFen.IQL.Capture.McCaptDevice, _
                                           ByVal CaptAttribute As QuavoFen.IQL.Capture.McCaptDevAttribute, _
                                           ByVal PropChanged As Integer)

        ' Ignore events on this panel if we are executing some import
        If m_bIgnoreCaptAttrEvents Then
            Exit Sub
        End If

        ' Some incoming codes are remapped to the codes checked below, so 13261 and 13252 refresh
        ' like 13213 and 13201; the other three remapped codes still fail that check.
        If PropChanged = 13261 Then
            ' For this special case where this event is changed to another type that is used elsewhere.
            PropChanged = 13213
        ElseIf PropChanged = 13252 Then
            ' For this special case where this event is changed to another type that is used elsewhere.
            PropChanged = 13201
        ElseIf PropChanged = 13259 Then
            ' For this special case where this event is changed to another type that is used elsewhere.
            PropChanged = 13211
        ElseIf PropChanged = 13263 Then
            ' For this special case where this event is changed to another type that is used elsewhere.
            PropChanged = 13217
        ElseIf PropChanged = 13255 Then
            ' For this special case where this event is changed to another type that is used elsewhere.
            PropChanged = 13207
        End If

        ' Ignore events that are not for our device
        If Not (CaptDevice Is m_CaptDevice) Then Exit Sub

        'If we did not care about this attribute, just ignore it
        If CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = 48 OrElse _
                CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = 52 OrElse _
                CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = 14 OrElse _
                CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = 93 OrElse _
                CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = 55 OrElse _
                CType(CaptAttribute, IMcCaptDevAttribute2).AttrID = 91 Then
            ' Only these two change codes, after remapping, trigger a refresh for the listed
            ' attribute IDs.
            If PropChanged = 13201 OrElse PropChanged = 13213 Then
                ' RefreshControls writes Timed from the spinners before re-syncing, so the spinner
                ' values replace the stored interval.
                RefreshControls()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the WithEvents field also detaches the MultiFrameAcquire handler.
    ''' </summary>
    Private Sub ctlCaptTimedAcq_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Disposed
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
        m_CaptControls = Nothing
    End Sub

    ''' <summary>
    ''' Timer tick: raises the attribute-event guard so changes caused by writing Timed don't start
    ''' a nested RefreshControls, clears it so later device events are handled, and stops the timer
    ''' so it fires once per burst of edits.
    ''' </summary>
    Public Sub TimeDelayedSet(ByVal myObject As System.Object, ByVal myEventArgs As System.EventArgs)
        m_bIgnoreCaptAttrEvents = True
        RefreshControls()
        m_bIgnoreCaptAttrEvents = False
        WaitTimer.Stop()
    End Sub


End Class
