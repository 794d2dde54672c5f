' Handles the camera command buttons: starting or cancelling a snap, toggling the settings panels,
' and switching the scale-bar, date-time stamp and movie capture options on or off. Each handler
' first resolves the clicked control to an McCommand through GetCommandProperty, then reads its
' Checked state, sets the matching capture option to the opposite value and flips Checked. The
' snap handler keeps two flags across clicks: one that blocks a second snap command while one
' runs, and one that records whether an acquisition is underway. Option Strict Off allows the
' late-bound fallback in GetCommandProperty.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar

Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Calibrations


Partial Public Class McAddInCaptureControls

    'options for data node storage
    Private Enum mcDataNodeStorageMethods
        mcdatnsm_NotSpecified = 0
        mcdatnsm_StoreFilepath = 65536  '&H10000
        mcdatnsm_StoreFileData = 131072 '&H20000
        mcdatnsm_StoreCopyFileName = 262144  '&H40000
        ''' <summary>
        ''' Each storage method is a single bit (bits 16, 17 and 18), so they can be combined; All
        ''' is their sum, 65536 + 131072 + 262144 = 458752.
        ''' </summary>
        mcdatnsm_All = 458752 '&H70000
    End Enum


#Region " Buttons -------------------------------------"

    '=============================================================================================================================================== 
    ' Handle Timer tick (to implement snap at specific time)
    '=============================================================================================================================================== 

    Private Sub OnCameraSnapByTimer(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bCaptureModeIsOn As Boolean = False, icmd As IQL.Application.McCommand = Nothing, bMovie As Boolean = False   '.. for check button pix

            ' Guards against re-entry while this handler is still running; the flag is cleared
            ' after the Try block, so it is reset even when an exception is caught.
            If m_bSnapCmdInProcess Then Exit Sub
            m_bSnapCmdInProcess = True

            icmd = GetCommandProperty(sender)
            If icmd IsNot Nothing Then bCaptureModeIsOn = icmd.Checked

            ' One button toggles between start and cancel, and m_bSnapInProgress decides which; a
            ' start sets it, a cancel clears it.
            If Not m_bSnapInProgress Then   'start a snap , if already underway, then this retoggles the stop so resume and click next time stops
                m_bSnapInProgress = True
                If icmd IsNot Nothing Then icmd.Text = My.Resources.RscCameras.cLocCancel     '.. change button text to reflect next action
                ' If Acquire fails, the in-progress flag is cleared so the next click starts a
                ' snap again, and the button label is restored instead of staying on Cancel.
                If Not Acquire(-1, False, 0, Nothing) Then
                    m_bSnapInProgress = False
                    MsgBox(My.Resources.cSnapMemoryError, MsgBoxStyle.OkOnly, My.Resources.sCapture)
                    ' The idle label depends on the Movie option: capture when it is off,
                    ' snap-movie when it is on.
                    If Not CaptOption("Movie", False) Then
                        m_App.Commands("CameraSnap").Text = My.Resources.RscCameras.cLocCapture
                    Else
                        m_App.Commands("CameraSnap").Text = My.Resources.RscCameras.cLocSnapMovie
                    End If
                End If

            Else                            'cancel 
                CancelAcquire(-1)  '.. stop this process
                m_bSnapInProgress = False
                'change button text back so next command click gives start
                If Not CaptOption("Movie", False) Then
                    m_App.Commands("CameraSnap").Text = My.Resources.RscCameras.cLocCapture
                Else
                    m_App.Commands("CameraSnap").Text = My.Resources.RscCameras.cLocSnapMovie
                End If
            End If
        Catch ex As Exception

        End Try
        m_bSnapCmdInProcess = False
    End Sub


    Public Sub OnCameraSettings(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bCaptureModeIsOn As Boolean = False, icmd As IQL.Application.McCommand = Nothing

            icmd = GetCommandProperty(sender)
            ' The state before the click decides the action: unchecked loads the panels and checks
            ' the command, checked calls the loader with its third argument True and unchecks it.
            If icmd IsNot Nothing Then bCaptureModeIsOn = icmd.Checked

            If icmd IsNot Nothing Then
                If Not bCaptureModeIsOn Then
                    LoadAllCaptControlPanels(-1, False, False)
                    icmd.Checked = True
                Else
                    LoadAllCaptControlPanels(-1, False, True)
                    icmd.Checked = False
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    'spatial calibration marker on camera panel
    Public Sub OnCameraScaleBar(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bCaptureModeIsOn As Boolean = False, icmd As IQL.Application.McCommand = Nothing

            icmd = GetCommandProperty(sender)
            If icmd IsNot Nothing Then bCaptureModeIsOn = icmd.Checked

            If icmd IsNot Nothing Then
                If Not bCaptureModeIsOn Then
                    CaptOption("SCalMarker", False) = True
                    icmd.Checked = True
                Else
                    CaptOption("SCalMarker", False) = False
                    icmd.Checked = False
                    ' Turning the scale bar off also unchecks the SpatialCal.AutoMarker command,
                    ' so that marker does not stay checked on its own.
                    DirectCast(m_App, IQL.Application.McApplication).Commands("SpatialCal.AutoMarker").Checked = False
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub OnCameraDateTimeStamp(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bCaptureModeIsOn As Boolean = False, icmd As IQL.Application.McCommand = Nothing
            ' While m_bIgnoreCameraDateTime is set, any nested call to this handler, such as one
            ' raised by changing Checked below, returns at once instead of toggling the option
            ' back.
            If m_bIgnoreCameraDateTime Then Exit Sub

            icmd = GetCommandProperty(sender)
            If icmd IsNot Nothing Then bCaptureModeIsOn = icmd.Checked

            If icmd IsNot Nothing Then
                m_bIgnoreCameraDateTime = True
                If Not bCaptureModeIsOn Then
                    CaptOption("DateTimeStamp", False) = True
                    icmd.Checked = True
                Else
                    CaptOption("DateTimeStamp", False) = False
                    icmd.Checked = False
                End If
                m_bIgnoreCameraDateTime = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub OnCameraReset(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ResetToDefaults()
        Catch ex As Exception

        End Try

    End Sub

    Public Sub OnCameraMovie(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bCaptureModeIsOn As Boolean = False, icmd As IQL.Application.McCommand = Nothing
            ' Same re-entry guard as the date-time stamp handler, using its own flag for the Movie
            ' option.
            If m_bIgnoreCameraMovie Then Exit Sub

            icmd = GetCommandProperty(sender)
            If icmd IsNot Nothing Then bCaptureModeIsOn = icmd.Checked

            If icmd IsNot Nothing Then
                m_bIgnoreCameraMovie = True
                If Not bCaptureModeIsOn Then
                    CaptOption("Movie", False) = True
                    icmd.Checked = True
                Else
                    CaptOption("Movie", False) = False
                    icmd.Checked = False
                End If
                m_bIgnoreCameraMovie = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Covers the DotNetBar ButtonItem, ButtonX and CheckBoxItem controls and McCommandSource; any
    ''' other sender falls through to a late-bound Command lookup, which throws at run time if the
    ''' object has no such member, and each caller's Try block catches that.
    ''' </summary>
    Private Function GetCommandProperty(ByVal sender As Object) As IQL.Application.McCommand
        If TypeOf sender Is DevComponents.DotNetBar.ButtonItem Then
            Return IQL.Application.McCommand.FromCommand(DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Command)
        ElseIf TypeOf sender Is DevComponents.DotNetBar.ButtonX Then
            Return IQL.Application.McCommand.FromCommand(DirectCast(sender, DevComponents.DotNetBar.ButtonX).Command)
        ElseIf TypeOf sender Is DevComponents.DotNetBar.CheckBoxItem Then    'its local now
            Return IQL.Application.McCommand.FromCommand(DirectCast(sender, DevComponents.DotNetBar.CheckBoxItem).Command)
        ElseIf TypeOf sender Is IQL.Application.McCommandSource Then
            Return DirectCast(DirectCast(sender, IQL.Application.McCommandSource).Command, IQL.Application.McCommand)
        End If
        Return sender.Command   'try this?
    End Function


#End Region


End Class
