' Finishes a capture snap and files the resulting image. CaptDevice_SnapComplete marks the device
' as no longer acquiring, raises SnapComplete and closes the exposure dialog. It then ends the
' snap while keeping the live display's overlays, names the image and applies lookup-table and
' calibration settings through ApplyCharacteristics. It saves the image to file and/or database as
' the capture flags direct, docks its window beside earlier snaps and returns focus to the live
' view. m_bProcessingSnapComplete and a wait cursor bracket the whole pass.
Imports Microsoft.VisualBasic.ControlChars
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports Microsoft.VisualBasic.CompilerServices
Imports QuavoFen.IQL.IO
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Viewers.Image
Imports System.Drawing
Imports System.Collections.Generic
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Controls.Common.Cs
Imports QuavoFen.Controls.Common.Vb
Imports DevComponents.DotNetBar
Imports QuavoFen.Controls.Common


Partial Public Class McAddInCaptureControls

#Region "Global Variables - Live Capture"

#End Region

#Region "SnapComplete"

    ''' <summary>
    ''' Runs once per finished snap; the flag and cursor set at the start are restored at the end.
    ''' </summary>
    Private Sub CaptDevice_SnapComplete(ByVal CaptDevice As McCaptDevice)
        'Called when a Snap or multiple snaps has completed (user clicks exposure status box)
        'Move Image from Hidden view to an image window
        'Snap Complete is now implemented by Real Time Display -- "Overlays" must be DETACHED before calling EndSnap
        '                              or FillImage or OnSnapComplete

        Dim status As New CaptureDeviceStatus
        Dim bFound As Boolean = False
        Dim iIndex As Integer = 0
        Dim sName As String = ""
        Dim sOrigCursor As Cursor

        Dim oEvents As Object = Nothing
        m_bProcessingSnapComplete = True
        sOrigCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the blocking work below.
        System.Windows.Forms.Application.DoEvents()

        'Lookup the device that's done so its AbourtSnap does not get called and remove its entry
        For Each status In m_AcquiringCaptDevices
            ' Entries are matched by DevName, not by reference, and the first match wins; iIndex
            ' ends at that entry's position.
            If status.CaptDevice.DevName = CaptDevice.DevName Then
                status.bStatusFlag = False  'No longer acquiring
                bFound = True
                Exit For
            End If
            iIndex = iIndex + 1
        Next status
        ' With no match a fresh status object still holds SnapImage, and bFound stays False so
        ' nothing is removed from the list later.
        If Not bFound Then
            status = New CaptureDeviceStatus
        End If

        ' Handlers are raised before EndSnap, so they receive only the device, not the finished
        ' image.
        RaiseEvent SnapComplete(CaptDevice)

        If m_ExposureTimeDlg IsNot Nothing Then
            m_ExposureTimeDlg.Close()
            m_ExposureTimeDlg = Nothing
        End If

        'Snap Complete Event
        Try
            If m_CaptureView IsNot Nothing Then
                ' Overlays on the live display image are backed up before EndSnap and restored
                ' afterwards, onto both the display image and the new snap image.
                BackupOverlays(m_CaptureView.ImageToDisplay)
            End If
            status.SnapImage = CaptDevice.EndSnap(False)
            If m_CaptureView IsNot Nothing Then
                RestoreOverlays(m_CaptureView.ImageToDisplay)
            End If
            If status.SnapImage IsNot Nothing Then
                RestoreOverlays(status.SnapImage)
            End If

            If m_bAutoNameSnaps Then
                ' FormattedName gets the current suffix counter, with Date.MinValue as the date.
                ' The counter advances only for a numeric suffix or a format containing "=": with
                ' m_StartAtSuffix at 7 this snap is named with 7 and the next with 8.
                sName = FormattedName(m_AutoNameFormat, m_MinDigitsSuffix, m_StartAtSuffix, m_AutoNamePrefix, Date.MinValue, m_bNumberSuffix, True)
                status.SnapImage.Name = sName

                If m_bNumberSuffix OrElse m_AutoNameFormat.Contains("=") Then
                    m_StartAtSuffix += 1
                End If
            Else
                sName = status.SnapImage.Name
            End If
        Catch ex As Exception
            ' Failures here are swallowed. If EndSnap returns Nothing and auto-naming is on, the
            ' Name access throws and sName stays empty.
            Dim s As String = ex.Message
        End Try

        m_bSnapInProgress = False

        Try
            ' Dynamic auto-range copies the preview's black and white levels when a capture view
            ' exists, otherwise it resets the LUT segments. Realize then commits either change.
            If m_bDynamicAutoRangeOn Then
                If m_CaptureView IsNot Nothing Then 'In case we have no camera.
                    status.SnapImage.LookupTable.EnableBWLevels = True
                    status.SnapImage.LookupTable.WhiteLevel = m_PreviewWhiteLevel
                    status.SnapImage.LookupTable.BlackLevel = m_PreviewBlackLevel
                Else
                    status.SnapImage.LookupTable.Reset(mcLutResetMode.mcLutResetSegments)
                End If
                status.SnapImage.LookupTable.Realize()
            End If
            ' Any error from the LUT or ApplyCharacteristics is ignored so saving still proceeds.
            ApplyCharacteristics(status.SnapImage)
        Catch ex As Exception
        End Try


        ' Movie and synchronized captures keep their entry in m_AcquiringCaptDevices; only an
        ' ordinary matched snap is removed.
        If bFound AndAlso Not m_bMovie AndAlso Not status.bSyncCapture Then
            m_AcquiringCaptDevices.Remove(status)
        End If

        If m_bSCalMarker Then
            Try
                m_McSCalibrationAddin.SetCalibrationMarker(False)
            Catch ex As Exception
            End Try
        End If

        ' m_CaptureImage is assigned before DateTimeStampCreate runs.
        m_CaptureImage = status.SnapImage
        If m_bDateTimeStamp Then
            DateTimeStampCreate()
        End If

        'Name and save the image
        Try
            Dim sFilename As String = ""
            Dim sImageName As String
            If Not m_bMovie Then
                If m_bPromptFilename AndAlso m_bAcquireFile Then
                    ' Path separators are stripped from the typed name and the user is warned:
                    ' "a\b/c" becomes "abc". An empty or cancelled prompt leaves sFilename empty.
                    sFilename = InputBox(My.Resources.sPromptFilename, My.Resources.sCapture, sName)
                    If sFilename <> "" Then
                        If InStr(sFilename, "\") > 0 OrElse InStr(sFilename, "/") > 0 Then
                            sFilename = Replace(sFilename, "\", "")
                            sFilename = Replace(sFilename, "/", "")
                            MsgBox(My.Resources.cLocAvoidFunkyCharas, 0, My.Resources.sCapture)
                        End If
                    End If
                End If


                If m_bAcquireFile Then
                    ' This block and the next are mutually exclusive, so at most one file save
                    ' happens. It uses the image's own name unless a non-empty name was typed, and
                    ' Modified takes AcquireSaveToFile's result.
                    If Not m_bPromptFilename OrElse sFilename = "" Then
                        status.SnapImage.Modified = AcquireSaveToFile(status.SnapImage, status.SnapImage.Name, CaptDevice, status.iInfoIndex)
                    End If
                End If

                If m_bPromptFilename AndAlso m_bAcquireFile AndAlso sFilename <> "" Then
                    status.SnapImage.Modified = AcquireSaveToFile(status.SnapImage, sFilename, CaptDevice, status.iInfoIndex)
                End If

                If m_bAcquireDB Then
                    ' Database naming comes after the file save, so a name typed here changes only
                    ' the database copy's name. A blank entry keeps the current name.
                    If m_bDBPromptName Then
                        sImageName = ""
                        sImageName = InputBox(My.Resources.sPromptImageName, My.Resources.sCapture, sName)
                        If sImageName <> "" Then
                            If InStr(sImageName, "\") > 0 OrElse InStr(sImageName, "/") > 0 Then
                                sImageName = Replace(sImageName, "\", "")
                                sImageName = Replace(sImageName, "/", "")
                                MsgBox(My.Resources.cLocAvoidFunkyCharas, 0, My.Resources.sCapture)
                            End If
                            status.SnapImage.Name = sImageName
                        End If
                    End If
                    AcquireSaveToDB(status.SnapImage)
                End If
            End If
        Catch ex As Exception
            ' Errors from prompting or saving are reported rather than rethrown, and the rest of
            ' the method still runs.
            m_App.ShowError(My.Resources.sCapture, ex)
        End Try

        If m_CaptureView IsNot Nothing Then
            Dim w As McWindow = Nothing
            If status.SnapImage IsNot Nothing Then
                ' The window is looked up by the image's final name, including any database
                ' rename.
                w = m_App.Windows.Item(status.SnapImage.Name)
            End If

            If w IsNot Nothing Then
                ' The first snap window is docked on the right and creates m_snapBar. Later ones
                ' pass eDockSide.None with the existing bar so they join it.
                m_snapBar = CType(m_App.Windows, McWindows).DockWindow(w, IIf(m_snapBar Is Nothing, DevComponents.DotNetBar.eDockSide.Right, DevComponents.DotNetBar.eDockSide.None), m_snapBar)
            End If


            Dim win As McWindow
            win = m_App.Windows(m_CaptureView.ImageToDisplay.Name)
            If win IsNot Nothing Then
                win.Activate()
            End If

            'Preview is on Flag
            If Not m_CaptureView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") Then
                Dim PrevOn As Integer = IIf(CaptDevice.IsPreviewOn, 1, 0)
                m_CaptureView.ImageToDisplay.Properties.Add("PreviewImage", PrevOn, "_Capture")
            End If

            'Is there a current Capture device
            If Not m_CaptureView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") Then
                ' The device is stored only while preview is on; otherwise the property holds
                ' Nothing.
                Dim CurrentDevice As McCaptDevice = IIf(CaptDevice.IsPreviewOn, CaptDevice, Nothing)
                m_CaptureView.ImageToDisplay.Properties.Add("CaptureDevice", CurrentDevice, "_Capture")
            End If
        End If

        If Not m_FPSTimer Is Nothing Then
            ' The frame-rate timer restarts only if it was flagged for restart and preview is
            ' still on. The flag is cleared in every case.
            If m_bRestartFPSTimer AndAlso CaptDevice.IsPreviewOn Then
                m_FPSTimer.Start()
            End If
        End If
        m_bRestartFPSTimer = False

        System.Windows.Forms.Cursor.Current = sOrigCursor
        m_bProcessingSnapComplete = False
    End Sub

    ''' <summary>
    ''' Applies intensity calibration only when an ICalibration operator exists. Spatial calibration
    ''' comes from the settings add-in's saved calibration for the active lens, falling back to the
    ''' system calibration. Single-channel images get the active dye's tint. The add-in is used
    ''' late-bound through Object, and one exception ends the remaining steps silently: if the
    ''' add-in lookup returns Nothing, GetCal throws and neither the system calibration nor the tint
    ''' is applied.
    ''' </summary>
    Private Sub ApplyCharacteristics(ByVal im As McImage)
        If im Is Nothing Then Exit Sub

        Dim bSpatialOk As Boolean
        Dim scal As McSpatialCalib
        Dim CurLens As McLens
        Dim SettingsAddin As Object
        Dim d As McDye

        Try
            If m_App.GetOperator("ICalibration") IsNot Nothing Then
                im.IntensityCalibration = m_App.ICalibration.GetSystemCalibration(im)
            End If

            bSpatialOk = False
            If m_App.Lenses IsNot Nothing Then
                If m_App.Lenses.ActiveLens IsNot Nothing Then
                    CurLens = m_App.Lenses.ActiveLens
                    CurLens.ApplyProperties(im)

                    'Apply saved user calibration
                    SettingsAddin = m_App.AddIns.ItemObject("QuavoFen.Addins.SystemSettings.McSystemSettings")
                    scal = SettingsAddin.LensCalibs.GetCal(CurLens)
                    If scal IsNot Nothing Then
                        im.SpatialCalibration = scal
                        bSpatialOk = True
                    End If
                End If
            End If

            If Not bSpatialOk Then
                im.SpatialCalibration = m_App.SpatialCalibs.SystemCalib
            End If

            If im.NumberOfChannels = 1 Then
                If m_App.Dyes IsNot Nothing Then
                    If m_App.Dyes.ActiveDye IsNot Nothing Then
                        d = m_App.Dyes.ActiveDye
                        d.ApplyTint(im, True)
                    End If
                End If
            End If


        Catch ex As Exception
        End Try

    End Sub
#End Region

End Class
