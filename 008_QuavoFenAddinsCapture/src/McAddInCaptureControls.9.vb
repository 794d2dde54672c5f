Option Strict Off
Option Explicit On 

Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Addins.SCalibration

Imports QuavoFen.Controls.Common.Cs
Imports QuavoFen.Controls.Common.Vb


Partial Public Class McAddInCaptureControls

#Region "Member Vars 2"
    ' <START OF EVENT HANDLING>
#End Region 'Member Vars 2

    ''' <summary>
    ''' Each optional argument has a sentinel that selects a stored default: -2 for the suffix flag,
    ''' -1 for digits, -1 or -2 for the value, and Nothing or empty for prefix and format. Only the
    ''' "=" numeric branch advances m_StartAtSuffix, and only when dValue was -1. The date branches
    ''' leave the counter unchanged.
    ''' </summary>
    Public Function FormattedName(Optional ByVal sFormat As String = Nothing, Optional ByVal nDigits As Integer = -1, Optional ByVal dValue As Double = -1, Optional ByVal sPrefix As String = Nothing, Optional ByVal dateToUse As Date = Nothing, Optional ByVal boolAddNumberSuffix As Integer = -2, Optional ByVal bFileFormat As Boolean = False) As String
        Dim bAutoIncrement As Boolean
        Dim bNotInFormats As Boolean
        Dim nLen As Integer
        Dim sResult As String = ""

        ' CInt of a True Boolean is -1 in VB, which is why the test below uses Math.Abs and
        ' accepts both 1 and -1 as "add a suffix".
        If -2 = boolAddNumberSuffix Then
            boolAddNumberSuffix = CInt(m_bNumberSuffix)
        End If
        ' The no-value marker means "no prefix at all", while an empty or Nothing prefix means
        ' "use the stored prefix".
        If sPrefix = csFormatNoValue Then
            sPrefix = Nothing
        ElseIf 0 = Len(sPrefix) Then
            sPrefix = m_AutoNamePrefix
        End If
        nLen = Len(sFormat)
        If 0 = nLen Then
            sFormat = m_AutoNameFormat
            nLen = Len(sFormat)
        End If
        ' With the marker as format and neither a suffix nor a prefix, the name is empty.
        ' Otherwise the format is cleared, so only prefix and suffix make up the result.
        If sFormat = csFormatNoValue Then
            If 1 <> Math.Abs(boolAddNumberSuffix) AndAlso 0 = Len(sPrefix) Then
                Return sResult
            End If
            sFormat = Nothing
            nLen = 0
        End If
        If -1 = nDigits Then
            nDigits = m_MinDigitsSuffix
        End If
        ' A value of -1 takes the counter and marks it for increment. A value of -2 takes the
        ' counter but leaves it as is. Any other value is used as given.
        If -1 = dValue Then
            dValue = m_StartAtSuffix
            bAutoIncrement = True
        ElseIf -2 = dValue Then
            dValue = m_StartAtSuffix
        End If
        ' An omitted Date converts to OA date 0, so it is replaced by the current time.
        If 0 = dateToUse.ToOADate() Then
            dateToUse = Now
        End If

        Dim nPos As Integer
        Dim nFormatLen As Integer
        Dim sNumberFormat As String
        Try
            If sFormat IsNot Nothing Then
                ' Filter returns the entries of Formats that contain sFormat. An empty result has
                ' UBound -1, so bNotInFormats is True when no entry matches. A failure here, such
                ' as Formats being Nothing, is treated the same way.
                bNotInFormats = 0 > UBound(Filter(Formats, sFormat))
            Else
                bNotInFormats = True
            End If
        Catch ex As System.Exception
            bNotInFormats = True
        End Try

        ' A format starting with "=" formats the number instead of the date. Left of Nothing is
        ' "", so a cleared format goes to the date branch.
        If Left(sFormat, 1) = "=" Then
            sFormat = Mid(sFormat, 2)
            If 0 <> Len(sFormat) Then
                If bNotInFormats Then
                    sResult = Format(dValue, sFormat)
                Else
                    ' When the format is in Formats, its first character is repeated nDigits
                    ' times. For example "=0" with nDigits 3 becomes "000", and value 5 gives
                    ' "005".
                    sResult = Format(dValue, New String(CChar(sFormat), nDigits))
                End If
                If bAutoIncrement Then
                    m_StartAtSuffix = m_StartAtSuffix + 1
                End If
            End If
        Else
            ' A format that contains ".fff" formats only the date and never appends a number
            ' suffix.
            nPos = InStr(1, sFormat, ".fff")
            If nPos <> 0 Then
                sResult = Format(dateToUse, sFormat)
            Else
                nFormatLen = Len(sFormat)
                If nFormatLen <> 0 Then
                    ' Only a non-empty format produces date text. With no format, the result holds
                    ' just the suffix, if any.
                    sResult = Format(dateToUse, sFormat)
                End If
                If boolAddNumberSuffix <> 0 Then
                    ' This tests nDigits, which is m_MinDigitsSuffix when omitted. Below 1, " #"
                    ' gives no zero padding. Otherwise nDigits 3 with value 5 gives " 005". The
                    ' leading space separates the suffix from the date.
                    If nDigits < 1 Then
                        sNumberFormat = " #"
                    Else
                        sNumberFormat = " " & New String("0"c, nDigits)
                    End If
                    sResult &= Format(dValue, sNumberFormat)
                End If
            End If
        End If
        ' Prefix concatenation with Nothing yields the rest unchanged.
        sResult = sPrefix & sResult
        ' For file names, slashes become "-" and colons become "_". For example "12/05 10:30"
        ' becomes "12-05 10_30".
        If bFileFormat Then
            sResult = Replace(sResult, "/", "-")
            sResult = Replace(sResult, "\", "-")
            sResult = Replace(sResult, ":", "_")
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' FormattedName compares both the prefix and the format against this value to mean "no value".
    ''' </summary>
    Friend ReadOnly Property csFormatNoValue() As String
        Get
            Return cAutoNameFormatDefault
        End Get
    End Property

    ''' <summary>
    ''' Does nothing until m_App is set. Each command is enabled by a capability query on device -1,
    ''' so the result follows whichever device that index returns at call time.
    ''' </summary>
    Private Sub UpdateCommands()

        If m_App Is Nothing Then Exit Sub

        Dim bOK As Boolean
        Dim cmds As McCommands = CType(m_App, Global.QuavoFen.IQL.Application.McApplication).Commands

        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrExposure)
        cmds("CameraExposeUp").Enabled = bOK
        cmds("CameraExposeDown").Enabled = bOK

        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrGain)
        cmds("CameraGainUp").Enabled = bOK
        cmds("CameraGainDown").Enabled = bOK

        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrAutoExpCmd)
        cmds("CameraAutoExp").Enabled = bOK
        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrWhiteBalCmd)
        cmds("CameraWhiteBalance").Enabled = bOK
        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrDynARCmd)
        cmds("CameraDynAutoRange").Enabled = bOK
        ' Resetting the auto range needs a capture view with an image, because
        ' OnCameraResetAutoRange resets that image's lookup table.
        bOK = If(m_CaptureView Is Nothing OrElse m_CaptureView.ImageToDisplay Is Nothing, False, True)
        cmds("CameraResetAutoRange").Enabled = bOK

        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrConfigure)
        cmds("CameraConfig").Enabled = bOK
        bOK = IsSupported(-1, mcCaptAttrIDs.mcCaptAttrShowOptionsDlg)
        cmds("CameraOptions").Enabled = bOK

        ' Preview, Snap and Settings only need a device to exist. The commands set to True below
        ' are always enabled.
        bOK = (Not GetDevice(-1) Is Nothing)
        cmds("CameraPreview").Enabled = bOK
        bOK = (Not GetDevice(-1) Is Nothing)
        cmds("CameraSnap").Enabled = bOK

        bOK = (Not GetDevice(-1) Is Nothing)
        cmds("CameraSettings").Enabled = bOK

        bOK = True
        cmds("CameraScaleBar").Enabled = bOK

        bOK = True
        cmds("CameraDateTimeStamp").Enabled = bOK

        bOK = True
        cmds("CameraReset").Enabled = bOK

        bOK = True
        cmds("CameraMovie").Enabled = bOK

        cmds = Nothing

    End Sub

#Region "GENERIC EVENT ROUTINES" ' DEFAULT WORK ROUTINES TO RECEIVE INPUTS. ONLY ONE INSTANCE
    ''' <summary>
    ''' The exposure and gain handlers read the attribute, add or subtract 1 in the device's own
    ''' units and write it back. Any exception, including a missing device, is swallowed.
    ''' </summary>
    Public Sub OnCameraExposeUp(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrExposure) Then
                Dim nVal As Double
                nVal = GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value
                nVal = nVal + 1
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = nVal
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    Public Sub OnCameraExposeDown(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrExposure) Then
                Dim nVal As Double
                nVal = GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value
                nVal = nVal - 1
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrExposure).Value = nVal
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    Public Sub OnCameraGainUp(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrGain) Then
                Dim nVal As Double
                nVal = GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrGain).Value
                nVal = nVal + 1
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrGain).Value = nVal
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    Public Sub OnCameraGainDown(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrGain) Then
                Dim nVal As Double
                nVal = GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrGain).Value
                nVal = nVal - 1
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrGain).Value = nVal
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    Public Sub OnCameraAutoExp(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrAutoExpCmd) Then
                ' The one-shot command is written first and the continuous command second, always
                ' in this order.
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrAutoExpCmd).Value = mcCaptAutoExpCmd.mcCaptEnableOneShot
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrAutoExpCmd).Value = mcCaptAutoExpCmd.mcCaptEnableContinuous
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    Public Sub OnCameraWhiteBalance(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' The check is on the white balance command attribute, and the snap-new-reference
            ' value is written to the white balance attribute.
            If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrWhiteBalCmd) Then
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrWhiteBal).Value = mcCaptWhiteBalCmd.mcCaptSnapNewRef
            End If

        Catch ex As System.Exception
        End Try

    End Sub
    ''' <summary>
    ''' The command's Checked state before the click picks the branch. Without a command from
    ''' GetCommandProperty, the state counts as unchecked and the turn-on branch runs. Each branch
    ''' records the new state in CaptOption "DynamicAutoRangeOn" and mirrors it in Checked.
    ''' </summary>
    Public Sub OnCameraDynAutoRange(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim bNewState As Boolean = False ' <the user need to toggle the state>
            Dim cmd As McCommand = Nothing
            cmd = GetCommandProperty(sender)
            If Not cmd Is Nothing Then
                bNewState = cmd.Checked
            End If
            If bNewState Then
                If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrDynARCmd) Then
                    GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrDynARCmd).Value = mcCaptDynARCmd.mcCaptDynAROn
                End If
                CaptOption("DynamicAutoRangeOn", False) = False
                If Not cmd Is Nothing Then
                    cmd.Checked = False
                End If
            Else
                If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrDynARCmd) Then
                    ' ContinuousOn and then ContinuousOff are written in sequence before the
                    ' option is set to True.
                    GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrDynARCmd).Value = mcCaptDynARCmd.mcCaptDynARContinuousOn
                    GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrDynARCmd).Value = mcCaptDynARCmd.mcCaptDynARContinuousOff

                End If
                CaptOption("DynamicAutoRangeOn", False) = True
                If Not cmd Is Nothing Then
                    cmd.Checked = True
                End If
            End If
        Catch ex As System.Exception
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same pattern as OnCameraDynAutoRange, but uses the dynamic auto-exposure
    ''' attribute and the "DynamicAutoExpOn" option.
    ''' </summary>
    Public Sub OnCameraDynAutoExp(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim bNewState As Boolean = False ' <the user need to toggle the state>
            Dim cmd As McCommand = Nothing
            cmd = GetCommandProperty(sender)
            If Not cmd Is Nothing Then
                bNewState = cmd.Checked
            End If
            If bNewState Then
                If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrDynAECmd) Then
                    GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrDynAECmd).Value = mcCaptDynAECmd.mcCaptDynAEOn
                End If
                CaptOption("DynamicAutoExpOn", False) = False
                If Not cmd Is Nothing Then
                    cmd.Checked = False
                End If
            Else
                If IsSupported(-1, mcCaptAttrIDs.mcCaptAttrDynAECmd) Then
                    GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrDynAECmd).Value = mcCaptDynAECmd.mcCaptDynAEContinuousOn
                    GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrDynAECmd).Value = mcCaptDynAECmd.mcCaptDynAEContinuousOff

                End If
                CaptOption("DynamicAutoExpOn", False) = True
                If Not cmd Is Nothing Then
                    cmd.Checked = True
                End If
            End If
        Catch ex As System.Exception
        End Try

    End Sub
    Public Sub OnCameraResetAutoRange(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If Not m_CaptureView Is Nothing Then
                Dim bOn As Boolean

                ' If the option says dynamic auto range is on, the CameraDynAutoRange command is
                ' executed. Its Checked state is then True, so it takes the branch that stores
                ' False, before the lookup table is reset from the image.
                bOn = CaptOption("DynamicAutoRangeOn", False)
                If bOn Then
                    m_App.Commands("CameraDynAutoRange").Execute()
                End If
                ' Realize runs after Reset to apply the reset table. If ImageToDisplay is Nothing,
                ' the exception is swallowed.
                m_CaptureView.ImageToDisplay.LookupTable.Reset(mcLutResetMode.mcLutResetMode_Image)
                m_CaptureView.ImageToDisplay.LookupTable.Realize()
            End If

        Catch ex As System.Exception
        End Try

    End Sub
    ''' <summary>
    ''' While the device's configure dialog is shown, the preview is suspended with a snapshot. The
    ''' capture panel is refreshed before the preview is released.
    ''' </summary>
    Public Sub OnCameraConfig(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If GetDevice(-1).Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrConfigure) <> 0 Then
                GetDevice(-1).SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSnapShot
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrConfigure).Value = 1
                RefreshCapturePanel()
                GetDevice(-1).SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwRelease
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same suspend, show, refresh and release order as OnCameraConfig, but for the
    ''' device's options dialog.
    ''' </summary>
    Public Sub OnCameraOptions(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If GetDevice(-1).Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrShowOptionsDlg) <> 0 Then
                GetDevice(-1).SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSnapShot
                GetDevice(-1).Attributes(mcCaptAttrIDs.mcCaptAttrShowOptionsDlg).Value = 1
                RefreshCapturePanel()
                GetDevice(-1).SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwRelease
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the live preview in the viewer named "StandardViewer", based on the command's
    ''' Checked state before the click.
    ''' </summary>
    Public Sub OnCameraPreview(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim bNewState As Boolean
            Dim cCaptViewerName As String = "StandardViewer"
            bNewState = False
            Dim cmd As McCommand = Nothing
            cmd = GetCommandProperty(sender)
            If Not cmd Is Nothing Then
                bNewState = cmd.Checked
            End If
            If bNewState = False Then
                ' If the settings command is unchecked, it is executed to open the settings. If it
                ' is already checked, the control panels are reloaded instead.
                If m_bOpenSettingsOnPreview Then
                    Dim cmd2 As McCommand = CType(m_App, Global.QuavoFen.IQL.Application.McApplication).Commands("CameraSettings")
                    If cmd2.Checked = False Then
                        cmd2.Execute()
                    Else
                        LoadAllCaptControlPanels(-1, False, False)
                    End If
                End If
                ' The command becomes "Stop" and the FPS timer starts only if PreviewInWindow
                ' reports success.
                If PreviewInWindow(-1, True, cCaptViewerName) = True Then
                    If Not cmd Is Nothing Then
                        cmd.Checked = True
                        cmd.Text = My.Resources.RscCameras.cLocStop
                        cmd.Image = My.Resources.RscCameras.Live_Stop_32
                        cmd.ImageSmall = My.Resources.RscCameras.Live_Stop_16
                    End If
                    If Not m_FPSTimer Is Nothing Then
                        m_FPSTimer.Start()
                    End If
                End If
            Else
                ' When stopping, the command is unchecked and the FPS timer stopped before the
                ' preview ends, and the command then returns to its "Live" text and images.
                If Not cmd Is Nothing Then
                    cmd.Checked = False
                End If
                If Not m_FPSTimer Is Nothing Then
                    m_FPSTimer.Stop()
                End If
                PreviewInWindow(-1, False, cCaptViewerName)
                If Not cmd Is Nothing Then
                    cmd.Image = My.Resources.RscCameras.live_32
                    cmd.ImageSmall = My.Resources.RscCameras.live_16
                    cmd.Text = My.Resources.RscCameras.cLocLive
                End If
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stopping and restarting the timer restarts its interval. Requests that arrive before it
    ''' fires collapse into one snap that uses the latest sender and arguments.
    ''' </summary>
    Public Sub OnCameraSnap(ByVal sender As Object, ByVal e As EventArgs)
        m_OnCameraSnapTimer.Stop()
        m_OnCameraSnapTimer.Tag = New Object() {sender, e}
        m_OnCameraSnapTimer.Start()
    End Sub
    Private Sub m_OnCameraSnapTimer_Tick(sender As Object, e As System.EventArgs) Handles m_OnCameraSnapTimer.Tick
        ' The timer is stopped first so each Start gives at most one Tick, and then the saved
        ' arguments are passed to OnCameraSnapByTimer.
        m_OnCameraSnapTimer.Stop()
        Dim x As Object()
        x = m_OnCameraSnapTimer.Tag
        m_OnCameraSnapTimer.Tag = Nothing 'this is to make *sure* we can only fire once
        OnCameraSnapByTimer(x(0), x(1))
    End Sub
#End Region ' DEFAULT WORK ROUTINES TO RECEIVE INPUTS. ONLY ONE INSTANCE
End Class
