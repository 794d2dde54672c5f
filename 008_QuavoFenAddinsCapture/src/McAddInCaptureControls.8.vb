' Runs multi-frame captures from a capture device while showing a progress dialog with a Cancel
' button, and supplies the date/time format lists used when naming saved captures. DoTimedAcquire
' snaps frames one at a time on the calling thread. It paces them with a Threading.Timer whose
' callback CheckStatus raises m_bTimedWaitComplete, and it polls the shared device-status entry
' and m_bMultiFrameCancel while pumping window messages. StartStreamAcquire instead starts a
' stream and returns with the dialog still open. MultiFrameCancel and ExposureTimeCancel find the
' device through m_AcquireDevIndex and call CancelAcquire, and depending on mode flags they also
' set m_bMultiFrameCancel.
#Region " Imports "
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Controls.Common.Cs
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Viewers.Image
Imports QuavoFen.IQL.Display.Viewer
Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Thread
Imports QuavoFen.IO
Imports DevComponents.DotNetBar

Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.ObjectManager

#End Region 'Imports

Partial Public Class McAddInCaptureControls
#Region "Constants"


#End Region  'Constants

#Region "Attributes"

#End Region 'Attributes

#Region "Timed Stream Interface"

    ''' <summary>
    ''' Builds one multi-frame image from m_NumStreamFrames snaps of CaptDev, then optionally saves
    ''' it to a file and/or the database. Frame 0 becomes the result image, and each later snap's
    ''' frames are moved onto its end. AcqDevIndex selects this device's entry in
    ''' m_AcquiringCaptDevices, which is removed both on normal completion and when BeginSnap
    ''' throws.
    ''' </summary>
    Public Sub DoTimedAcquire(ByVal CaptDev As McCaptDevice, ByVal ImgFlags As mcImageCreateFlags, _
        ByVal AcqDevIndex As Integer)
        Dim i As Integer
        Dim Event1 As New AutoResetEvent(False)
        Dim TimedOk As Boolean = False
        Dim LateBindStatTimer As Object = Nothing

        Dim Img As McImage = Nothing
        Dim rtfOpt As mcImageCreateFlags

        Dim dtStatus As Date = Date.FromOADate(0)
        Dim TotalTicks As Long
        Dim StartTickCount As Long
        Dim EndTickCount As Long
        Dim TimerCallback As TimerCallback

        ' m_TimedStreamTime is a Date used only for its time-of-day parts, folded into
        ' milliseconds, e.g. 00:01:02.250 gives 250 + 2000 + 60000 = 62250; the day part is
        ' ignored.
        Dim msTimeSpan As Int32 = m_TimedStreamTime.Millisecond

        msTimeSpan += m_TimedStreamTime.Second * 1000
        msTimeSpan += m_TimedStreamTime.Minute * 60 * 1000
        msTimeSpan += m_TimedStreamTime.Hour * 60 * 60 * 1000

        ' Ticks are 100 ns, so there are 10000 per millisecond, and 50,000,000 adds a 5 s margin.
        ' For 62250 ms each between-frame wait is capped at 672,500,000 ticks, about 67.25 s, in
        ' case the timer never signals.
        TotalTicks = msTimeSpan * 10000L + 50000000L

        ' Setup the dialog and properties we need to support multi-frame stream repeat acquires.
        m_MultiStatusDlg = New frmMultiFrameStatus

        m_MultiStatusDlg.Show(McApplication.ThisApplication.MainForm)

        m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Minimum = 0
        ' A zero interval means frames are snapped back to back, and the bar still gets a maximum
        ' of 1.
        If msTimeSpan > 0 Then
            m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Maximum = msTimeSpan
        Else
            m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Maximum = 1
        End If
        m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Value = 0

        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Minimum = 0
        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Maximum = m_NumStreamFrames
        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Value = 0

        m_MultiStatusDlg.MultiFrameStatusControl.lblTime.Text = dtStatus.ToString("HH:mm:ss.fff")
        m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Text = "0"

        ' MultiFrameCancel finds the device through m_AcquireDevIndex, not through AcqDevIndex.
        ' The handler is detached again on both exit paths below.
        AddHandler m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Click, AddressOf Me.MultiFrameCancel

        ' m_bMultiFrameCancel is set by the cancel handlers, and m_bTimedAcquireLastFrame is
        ' raised below on the final pass.
        m_bMultiFrameCancel = False
        m_bTimedAcquireLastFrame = False
        TimerCallback = AddressOf CheckStatus

        Dim StatTimer As Threading.Timer = Nothing
        ' The timer first fires msTimeSpan after creation and then every msTimeSpan. With no
        ' interval there is no timer, and the flag is set once here so the between-frame wait
        ' never blocks.
        If msTimeSpan > 0 Then
            StatTimer = New Threading.Timer(TimerCallback, Event1, msTimeSpan, msTimeSpan)
        Else
            m_bTimedWaitComplete = True
        End If


        ' Each pass starts a snap. For frames after the first it then waits out the interval. It
        ' then spins until the entry's bStatusFlag is cleared or the user cancels.
        For i = 0 To m_NumStreamFrames - 1
            m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Value = 0
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Value = i
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Text = i.ToString()
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Refresh()

            If i = m_NumStreamFrames - 1 Then
                m_bTimedAcquireLastFrame = True
            End If

            ' Cleared before the snap so the wait below lasts until the next timer tick.
            If msTimeSpan > 0 Then
                m_bTimedWaitComplete = False
            End If

            ' This method never clears bStatusFlag, so the status loop below ends only when it is
            ' reset outside this method or when cancel is set.
            m_AcquiringCaptDevices(AcqDevIndex).bStatusFlag = True
            m_AcquiringCaptDevices(AcqDevIndex).bSyncCapture = True

            Try
                ' Only the first snap uses the caller's flags.
                If i = 0 Then
                    rtfOpt = ImgFlags
                Else
                    rtfOpt = 14 'mcImageCreateFlags.mcImageCreateFlagsFRAMES
                End If

                ' When the device supports attribute 49 and its value exceeds 1000, a separate
                ' status dialog showing that value is opened before the snap starts.
                If CaptDev.Attributes.IsSupported(CType(49, mcCaptAttrIDs)) = 1 Then
                    Dim dblExposure As Double = CType(Ctype(CaptDev.Attributes.Item(CType(49, mcCaptAttrIDs)), QuavoFen.IQL.Capture.IMcCaptDevAttribute2).Value, Double)

                    If dblExposure > 1000 Then
                        m_ExposureTimeDlg = New frmExposureStatus
                        m_ExposureTimeDlg.ExposureTime = dblExposure

                        m_ExposureTimeDlg.Show(McApplication.ThisApplication.MainForm)
                    End If
                End If

                ' Completion is detected by polling bStatusFlag below, not by the return of this
                ' call.
                CaptDev.BeginSnap(rtfOpt, LateBindStatTimer)
            Catch ex As Exception
                ' A failed snap start abandons the whole acquisition: the timer, handler, dialog
                ' and device entry are released and nothing is saved. StatTimer exists only when
                ' msTimeSpan > 0.
                If msTimeSpan > 0 Then
                    StatTimer.Dispose()
                End If
                RemoveHandler m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Click, AddressOf Me.MultiFrameCancel
                m_MultiStatusDlg.Close()
                m_MultiStatusDlg = Nothing
                m_AcquiringCaptDevices.RemoveAt(AcqDevIndex)
                Return
            End Try

            ' The interval wait begins after the snap has been started, so the interval overlaps
            ' the capture rather than following it.
            If i <> 0 Then
                ' StartTickCount is in milliseconds, while EndTickCount stays in raw ticks because
                ' it is only compared with Now.Ticks.
                StartTickCount = Now.Ticks / 10000
                EndTickCount = Now.Ticks + TotalTicks
                Do While Not m_bTimedWaitComplete AndAlso Now.Ticks < EndTickCount
                    ' Elapsed milliseconds, clamped so the bar never passes msTimeSpan.
                    m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Value = Math.Min(Now.Ticks / 10000 - StartTickCount, m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Maximum)
                    ' OLE automation dates count days, and a day is 86,400,000 ms, so 1500 ms
                    ' elapsed shows as 00:00:01.500.
                    dtStatus = Date.FromOADate(((Now.Ticks / 10000) - StartTickCount) / 86400000)
                    m_MultiStatusDlg.MultiFrameStatusControl.lblTime.Text = dtStatus.ToString("HH:mm:ss.fff")
                    m_MultiStatusDlg.MultiFrameStatusControl.lblTime.Refresh()
                    ' DoEvents lets the Cancel click and repaints run on this thread while it
                    ' busy-waits.
                    System.Windows.Forms.Application.DoEvents()
                    ' added for hsd, to emulate vc++ peeksage, keeps message pump alive
                    System.Threading.Thread.Sleep(0)
                Loop
                ' After the wait, the bar and label are forced to the full interval, whether the
                ' timer fired or the tick cap was reached.
                m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Value = m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Maximum
                dtStatus = Date.FromOADate(msTimeSpan / 86400000)
                m_MultiStatusDlg.MultiFrameStatusControl.lblTime.Text = dtStatus.ToString("HH:mm:ss.fff")
                m_MultiStatusDlg.MultiFrameStatusControl.lblTime.Refresh()
            End If
            ' Testing the cancel flag lets Cancel end the wait even if bStatusFlag stays set.
            Do While m_AcquiringCaptDevices(AcqDevIndex).bStatusFlag AndAlso m_bMultiFrameCancel = False
                TimedOk = True
                System.Windows.Forms.Application.DoEvents()
                ' added for hsd, to emulate vc++ peeksage, keeps message pump alive
                System.Threading.Thread.Sleep(0)
            Loop
            ' TimedOk turns True the first time the status loop body runs and is never reset. From
            ' then on the timer period restarts after each frame, so the next interval is measured
            ' from the end of this capture.
            If TimedOk = True AndAlso msTimeSpan > 0 Then
                StatTimer.Change(msTimeSpan, msTimeSpan)
            End If

            ' On cancel the saving block is skipped, but the cleanup below still runs.
            If m_bMultiFrameCancel = True Then Exit For

            If i = 0 Then
                Img = m_AcquiringCaptDevices(AcqDevIndex).SnapImage
                ImgFlags = ImgFlags Or 8 'mcImageCreateFlags.mcImageCreateFlagsSEQUENCE
            Else
                ' Moves the new snap's frames into Img and makes its last frame active.
                m_AcquiringCaptDevices(AcqDevIndex).SnapImage.MoveFrames(0, CType(-3, mcWhichFrame), Img, CType(-1, mcWhichFrame))

                ' Set the active frame to the last frame
                Img.ActiveFrameIndex = Img.FrameCount - 1
            End If
            m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Focus()
        Next

        ' Also reached on cancel, so the bar reads full either way.
        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Value = m_NumStreamFrames
        m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Text = m_NumStreamFrames.ToString

        ' Img is set only when frame 0 completes, so this block needs at least one frame.
        If m_bMultiFrameCancel = False Then

            Dim sFilename As String = ""
            Dim MultiFrameName As String = Img.Name
            ' The prompt defaults to the image's current name. Backslashes and forward slashes are
            ' removed from the answer, and the user is warned.
            If m_bPromptFilename AndAlso m_bAcquireFile Then
                sFilename = InputBox(My.Resources.sPromptFilename, My.Resources.sCapture, MultiFrameName)
                If sFilename <> "" Then
                    If InStr(sFilename, "\") > 0 OrElse InStr(sFilename, "/") > 0 Then
                        sFilename = Replace(sFilename, "\", "")
                        sFilename = Replace(sFilename, "/", "")
                        MsgBox(My.Resources.cLocAvoidFunkyCharas, vbOKOnly, My.Resources.sCapture)
                    End If
                End If
            End If
            If m_bAcquireFile Then
                ' The image's own name is used when prompting is off or the prompt came back
                ' empty, which includes pressing Cancel in InputBox. Clearing Modified stops a
                ' later save prompt for an image already written.
                If Not m_bPromptFilename OrElse sFilename = "" Then
                    AcquireSaveToFile(Img, Img.Name, CaptDev, m_AcquiringCaptDevices(AcqDevIndex).iInfoIndex)

                    ' Do not prompt user to save again
                    Img.Modified = False
                End If
            End If
            ' A non-empty prompted name is used instead, so exactly one of the two save calls runs
            ' whenever saving to file is on.
            If m_bPromptFilename AndAlso m_bAcquireFile Then
                If sFilename <> "" Then
                    AcquireSaveToFile(Img, sFilename, CaptDev, m_AcquiringCaptDevices(AcqDevIndex).iInfoIndex)
                    Img.Modified = False
                End If

            End If

            ' The optional database prompt renames the image itself, after any file save has
            ' already used the earlier name.
            If m_bAcquireDB Then
                If m_bDBPromptName Then
                    Dim sImgName As String = ""
                    sImgName = InputBox(My.Resources.sPromptImageName, My.Resources.sCapture, MultiFrameName)
                    If sImgName <> "" Then
                        If InStr(sImgName, "\") > 0 OrElse InStr(sImgName, "/") > 0 Then
                            sImgName = Replace(sImgName, "\", "")
                            sImgName = Replace(sImgName, "/", "")
                            MsgBox(My.Resources.cLocAvoidFunkyCharas, vbOKOnly, My.Resources.sCapture)
                        End If
                        Img.Name = sImgName
                    End If
                End If

                AcquireSaveToDB(Img)
            End If
        End If

        ' Free the timer callback resources
        If msTimeSpan > 0 Then
            StatTimer.Dispose()
        End If

        m_AcquiringCaptDevices.RemoveAt(AcqDevIndex)

        RemoveHandler m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Click, AddressOf Me.MultiFrameCancel
        m_MultiStatusDlg.Close()
        m_MultiStatusDlg = Nothing
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It only raises the flag that ends DoTimedAcquire's
    ''' between-frame wait, and stateInfo is not read.
    ''' </summary>
    Private Sub CheckStatus(ByVal stateInfo As Object)
        m_bTimedWaitComplete = True
    End Sub

    ''' <summary>
    ''' Cancel click handler for both acquire methods; nothing happens once no entry exists at
    ''' m_AcquireDevIndex. In high-speed movie mode only the device is cancelled. Otherwise
    ''' m_bMultiFrameCancel is also set, so DoTimedAcquire leaves its wait loops and skips saving.
    ''' </summary>
    Private Sub MultiFrameCancel(ByVal sender As Object, ByVal e As EventArgs)
        If m_AcquireDevIndex < m_AcquiringCaptDevices.Count Then
            Dim AcquiringCaptDev As CaptureDeviceStatus = CType(m_AcquiringCaptDevices.Item(m_AcquireDevIndex), CaptureDeviceStatus)

            If m_bHiSpeedStream AndAlso m_bMovie Then

                CancelAcquire(AcquiringCaptDev.CaptDevice)

            Else
                ' Set cancel flag to complete acquire immediately without doing the
                ' whole thing.
                m_bMultiFrameCancel = True

                CancelAcquire(AcquiringCaptDev.CaptDevice)
            End If

            ' application will take care of restarting acquire
            Return
        End If
    End Sub

    ''' <summary>
    ''' Uses the same lookup as MultiFrameCancel. The cancel flag is set only in movie mode, while
    ''' the device is cancelled in every mode whenever the index is in range.
    ''' </summary>
    Private Sub ExposureTimeCancel(ByVal sender As Object, ByVal e As EventArgs)
        If m_AcquireDevIndex < m_AcquiringCaptDevices.Count Then
            Dim AcquiringCaptDev As CaptureDeviceStatus = CType(m_AcquiringCaptDevices.Item(m_AcquireDevIndex), CaptureDeviceStatus)

            If m_bMovie Then
                m_bMultiFrameCancel = True
            End If

            CancelAcquire(AcquiringCaptDev.CaptDevice)

            ' application will take care of restarting acquire
            Return
        End If
    End Sub

    ''' <summary>
    ''' Starts a stream of m_NumStreamFrames frames and returns at once, with the dialog shown and
    ''' its Cancel handler attached. Only the completed-frames bar is used, so the between-frame
    ''' controls are hidden and the rest are packed at the top.
    ''' </summary>
    Public Sub StartStreamAcquire(ByVal CaptDev As McCaptDevice, ByVal ImgFlags As mcImageCreateFlags, _
        ByVal AcqDevIndex As Integer)
        Dim LateBindStatTimer As Object = Nothing

        ' Setup the dialog and properties we need to support multi-frame stream repeat acquires.
        m_MultiStatusDlg = New frmMultiFrameStatus

        ' Setting CancelButton lets Esc trigger the same Cancel click.
        m_MultiStatusDlg.CancelButton = m_MultiStatusDlg.MultiFrameStatusControl.btnCancel
        m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Focus()

        m_MultiStatusDlg.MultiFrameStatusControl.lblTimeFrames.Visible = False
        m_MultiStatusDlg.MultiFrameStatusControl.pbarBetweenFrames.Visible = False
        m_MultiStatusDlg.MultiFrameStatusControl.lblTime.Visible = False

        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Minimum = 0
        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Maximum = m_NumStreamFrames
        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Value = 0

        ' Move all the controls to the top of the dialog
        m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Location = New Point( _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Location.X, _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Margin.Top)

        ' The bar sits one label height plus the label's bottom margin below the label, which
        ' itself sits at its top margin.
        m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Location = New Point( _
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Location.X, _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Location.Y + _
                m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Size.Height + _
                m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Margin.Bottom)

        m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Text = "0"
        ' The frame counter shares the label's row.
        m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Location = New Point( _
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Location.X, _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Margin.Top)

        ' Cancel goes directly below the bar, using the same spacing rule.
        m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Location = New Point( _
            m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Location.X, _
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Location.Y + _
                m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Size.Height + _
                m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Margin.Bottom)

        ' The control height sums the three stacked rows with their bottom margins. The label's Y
        ' already includes its top margin.
        m_MultiStatusDlg.MultiFrameStatusControl.Height = _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Location.Y + _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Height + _
            m_MultiStatusDlg.MultiFrameStatusControl.lblCompleteFrames.Margin.Bottom + _
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Height + _
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Margin.Bottom + _
            m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Height + _
            m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Margin.Bottom

        ' The dialog's client height adds the control's top and bottom margins twice each.
        m_MultiStatusDlg.ClientSize = New Size(m_MultiStatusDlg.ClientSize.Width, _
            m_MultiStatusDlg.MultiFrameStatusControl.Height + _
            m_MultiStatusDlg.MultiFrameStatusControl.Margin.Bottom + _
            m_MultiStatusDlg.MultiFrameStatusControl.Margin.Bottom + _
            m_MultiStatusDlg.MultiFrameStatusControl.Margin.Top + _
            m_MultiStatusDlg.MultiFrameStatusControl.Margin.Top)

        m_MultiStatusDlg.Show(McApplication.ThisApplication.MainForm)

        AddHandler m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Click, AddressOf Me.MultiFrameCancel

        ' Stored for the Cancel handlers, which cannot receive the index as an argument.
        m_AcquireDevIndex = AcqDevIndex
        m_CurrentFrame = 0
        ' The frame buffer holds m_NumStreamFrames frames and is passed to BeginStream.
        ' m_CurrentFrame is reset so counting starts at zero.
        m_CaptFrames = CaptDev.CreateFrames(CType(2, mcCaptFrameType), 0, m_NumStreamFrames, LateBindStatTimer)
        CaptDev.BeginStream(m_CaptFrames, ImgFlags, LateBindStatTimer)
    End Sub

#End Region 'Timed Stream Interface

#Region "Save Dialog"

    ''' <summary>
    ''' Parallel to FormatNames: entry n here is the format that entry n there describes, with 15
    ''' entries in each, and a new array is built on every read. "\T" is a literal T, "z" adds the
    ''' UTC offset in hours, and the first entry stands for no format.
    ''' </summary>
    Public ReadOnly Property Formats() As Object
        Get
            Return New String() {csFormatNoValue, "g", "D", "d", "T", _
            "yyyyMMdd", "yyyyMMdd\THHmmss", "yyyyMMdd\THHmmssz", "HHmmss", "HHmmssz", _
            "yyyy-MM-dd HH:mm:ss", "HH:mm:ss", "HH:mm:ss.fff", "=0", "=#"}
        End Get
    End Property

    Public ReadOnly Property FormatNames() As Object
        Get
            Return New String() {" * None * ", "Short Date Short Time in Control Panel", "Long Date in Control Panel", "Short Date in Control Panel", "Time in Control Panel", _
            "ISO 8601 Date", "ISO 8601 Date and Time", "ISO 8601 Date and Time UTC", "ISO 8601 Time", "ISO 8601 Time UTC", _
            "Date and Time (expanded)", "Time (expanded)", "Time with Milliseconds", "Fixed width serial number", "Variable width serial number"}
        End Get
    End Property

#End Region 'Save Dialog

End Class 'McAddInCaptureControls
