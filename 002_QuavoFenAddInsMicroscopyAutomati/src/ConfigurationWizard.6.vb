' Partial of the configuration wizard form that holds the tab, calibration-tab and
' calibration-method numbering, plus helpers the wizard calls. IsAnyCameraAvailable scans
' m_CaptDevList for a usable device. CaptureStop uses the application's Capture commands to query
' the status and cancel an acquisition. The three Update*Display routines run a calibration
' routine and show the unknown-size text in tbReferenceObjectSize when that routine reports
' failure.
Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Microscopy.Info
Imports Microsoft.VisualBasic
Imports QuavoFen.Addins.Capture
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Addins.Microscopy
Imports System.Windows.Forms
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Automation
Imports QuavoFen.IQL.Application
Imports QuavoFen.Addins.Measurements
Imports QuavoFen.Commands.Measurements
Imports Extensibility


Partial Public Class ConfigurationWizard
    Inherits System.Windows.Forms.Form

#Region "Constants and variables"

    ''' <summary>
    ''' Members after the first are numbered on from 0, so cTabSummary is 7; inserting a member
    ''' renumbers every later one.
    ''' </summary>
    Private Enum TabIndices
        cTabWelcome = 0
        cTabCameras
        cTabHardware
        cTabHardwareOptions
        cTabLenses
        cTabMethods
        cTabCalibrations
        cTabSummary
    End Enum

    ''' <summary>
    ''' Numbered from 0 the same way, so cCalTabReview is 4.
    ''' </summary>
    Private Enum CalTabIndices
        cCalTabIntro = 0
        cCalTabCapture
        cCalTabMeasure
        cCalTabData
        cCalTabReview
    End Enum

    ''' <summary>
    ''' Numbered from 0, so cCalStageMovement is 3.
    ''' </summary>
    Private Enum CalibrationMethods
        cCalMicrometer = 0
        cCalPredictive
        cCalMeasure
        cCalStageMovement
    End Enum

#End Region


    ''' <summary>
    ''' Returns True if at least one listed device is both Available and Enabled, and False when the
    ''' list is empty. The loop does not stop at the first match.
    ''' </summary>
    Private Function IsAnyCameraAvailable() As Boolean

        Dim lcount As Integer
        Dim i As Integer

        lcount = m_CaptDevList.GetCount

        IsAnyCameraAvailable = False
        If lcount > 0 Then
            For i = 0 To (lcount - 1)
                Dim deviceInfo As CaptureDeviceListElement
                deviceInfo = m_CaptDevList.GetDeviceInfo(i)
                If deviceInfo.Available And deviceInfo.Enabled Then
                    IsAnyCameraAvailable = True
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Stops a running acquisition or recording (a live preview goes on); True when nothing is
    ''' being acquired afterwards.
    ''' </summary>
    Private Function CaptureStop() As Boolean
        Dim app As McApplication = McApplication.ThisApplication
        Dim cmdInq As QuavoFen.Commands.Capture.InquireStatus = CType(app.Commands("Capture.InquireStatus").Instantiate(), QuavoFen.Commands.Capture.InquireStatus)
        cmdInq.Execute()
        ' A cancel is only issued for acquiring, previewing-while-acquiring or movie-recording
        ' states; any other status returns True at once.
        Select Case cmdInq.Output.Value
            Case QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.Acquiring, QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.PreviewingAndAcquiring, QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.RecordingMovie
                CType(app.Commands("Capture.CancelAcquire").Instantiate(), QuavoFen.Commands.Capture.CancelAcquire).Execute()
                ' A fresh InquireStatus instance re-reads the state after the cancel. Previewing
                ' counts as success because only the acquisition is stopped.
                cmdInq = CType(app.Commands("Capture.InquireStatus").Instantiate(), QuavoFen.Commands.Capture.InquireStatus)
                cmdInq.Execute()
                Return cmdInq.Output.Value = QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.Idle OrElse cmdInq.Output.Value = QuavoFen.Commands.Capture.InquireStatus.CaptureStatus.Previewing
        End Select
        Return True
    End Function

    ''' <summary>A handler run later in the message loop (Globals.InvokeInMessageLoop).</summary>
    Private Delegate Sub VoidCallback()

    Private Sub UpdateCountDisplay()

        Dim bCalibrationSucceeded As Boolean

        ' On success the size text is left as it was; only a False result overwrites it with the
        ' unknown-size resource.
        bCalibrationSucceeded = CreateCount()

        If bCalibrationSucceeded = False Then
            tbReferenceObjectSize.Text = My.Resources.sUnknown
        End If
    End Sub

    Private Sub UpdateSnapMeasureDisplay()
        Dim bCalibrationSucceeded As Boolean

        ' Same pattern as UpdateCountDisplay, using CreateSnapMeasure.
        bCalibrationSucceeded = CreateSnapMeasure()

        If bCalibrationSucceeded = False Then
            tbReferenceObjectSize.Text = My.Resources.sUnknown
        End If

    End Sub

    Private Sub UpdateManualMeasureDisplay()
        Dim bCalibrationSucceeded As Boolean

        ' Same pattern, using CreateManualMeasure.
        bCalibrationSucceeded = CreateManualMeasure()

        If bCalibrationSucceeded = False Then
            tbReferenceObjectSize.Text = My.Resources.sUnknown
        End If

    End Sub

End Class
