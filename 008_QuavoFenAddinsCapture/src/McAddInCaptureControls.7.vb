' Handles the capture add-in's device, panel and window events. When a stream finishes,
' CaptDevice_StreamComplete ends the stream and closes the multi-frame status dialog that
' CaptDevice_StreamFrame updates on each frame. It then names and adjusts the image, saves it to
' file and/or database, docks its window and tags the preview image. The handlers share state
' through m_MultiStatusDlg, m_CaptureView, m_CapturePanels, m_AcquiringCaptDevices and the flags
' m_bProcessingSnapComplete and m_bRestartFPSTimer. Panel add and remove events keep
' m_CapturePanels keyed by ControlKey, closing the preview window clears m_CaptureView, and the
' FPS timer and preview events update the FPS label through UpdateFPSLabel.
Imports Extensibility
Imports System.Runtime.InteropServices

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.IQL.IO
Imports QuavoFen.Viewers.Image
Imports DevComponents.DotNetBar

Partial Public Class McAddInCaptureControls
    Implements QuavoFen.Addins.Capture.IMcAddInCaptureControls
    Implements QuavoFen.IQL.Application.IRibbonExtensibility
    Implements Extensibility.IDTExtensibility2


    ''' <summary>
    ''' Runs once per finished stream and does the whole post-capture sequence in order: end the
    ''' stream, name the image, adjust its lookup table, stamp it, save it, dock its window, then
    ''' tag the preview image.
    ''' </summary>
    Private Sub CaptDevice_StreamComplete(ByVal CaptDevice As QuavoFen.IQL.Capture.McCaptDevice, ByVal CaptFrames As QuavoFen.IQL.Capture.McCaptFrames)

        Dim CaptureDeviceStatus1 As CaptureDeviceStatus = New CaptureDeviceStatus
        Dim bIsSynchronous As Boolean = False
        Dim i_SIndex As Integer
        Dim sName As String
        Dim bCancel As Boolean
        Dim objImg As Object = Nothing
        Dim CursorPrevious As System.Windows.Forms.Cursor

        i_SIndex = 0
        sName = ""
        ' Stays True for the whole handler and is reset only on its last line.
        m_bProcessingSnapComplete = True
        CursorPrevious = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the slow EndStream and save calls block the
        ' UI thread.
        System.Windows.Forms.Application.DoEvents()

        'Determine whether CaptDevice is a synchronous capture device
        For Each CaptureDeviceStatus1 In m_AcquiringCaptDevices
            ' Devices are matched by DevName, not by reference, so a different McCaptDevice object
            ' for the same device still counts as a synchronous acquisition.
            If CaptureDeviceStatus1.CaptDevice.DevName = CaptDevice.DevName Then
                CaptureDeviceStatus1.bStatusFlag = False
                bIsSynchronous = True
                Exit For
            Else
                i_SIndex += 1
            End If
        Next
        ' When no entry matches, the For Each variable still holds the last list entry, so it is
        ' replaced with a fresh status to avoid writing this image into another device's entry.
        If Not bIsSynchronous Then CaptureDeviceStatus1 = New CaptureDeviceStatus

        'fire StreamCompleted event
        RaiseEvent StreamComplete(CaptDevice, CaptFrames)

        'For synchronous multi-frame stream then...
        If Not m_MultiStatusDlg Is Nothing Then
            ' Fills the progress bar to the requested frame count and disables Cancel, because
            ' once processing starts the stream can no longer be cancelled.
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Value = m_NumStreamFrames
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Text = My.Resources.sProcessing
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Enabled = False
        End If

        'Get newly acquired image
        Try
            ' Any exception from here through the naming is caught. The status dialog is closed; a
            ' failed EndStream is reported and leaves no image, and a failed naming keeps the image.
            objImg = CaptDevice.EndStream(m_CaptFrames, False, bCancel)

            'create image from frames
            CaptureDeviceStatus1.SnapImage = CType(objImg, McImage)

            'For synchronous multi-frame stream then...
            If Not m_MultiStatusDlg Is Nothing Then
                RemoveHandler m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Click, AddressOf MultiFrameCancel
                m_MultiStatusDlg.Close()
                m_MultiStatusDlg = Nothing
            End If

            ' Fewer frames than requested means the device stopped early; for example, asking for
            ' 50 frames and getting 32 shows the memory warning, but the 32-frame image is still
            ' kept.
            If CaptureDeviceStatus1.SnapImage.FrameCount < m_NumStreamFrames Then
                MsgBox(My.Resources.cStreamMemoryError, MsgBoxStyle.OkOnly, My.Resources.sCapture)
            End If

            Dim CapPanel1 As McCapturePanel
            If m_bAutoNameSnaps Then
                ' CapPanel1 is looked up by the camera name of this status entry's iInfoIndex.
                CapPanel1 = m_CapturePanels(m_DeviceInfoList.Item(CaptureDeviceStatus1.iInfoIndex).CameraName)
                sName = FormattedName(m_AutoNameFormat, m_MinDigitsSuffix, m_StartAtSuffix, m_AutoNamePrefix, Nothing, CInt(m_bNumberSuffix), True)
                CaptureDeviceStatus1.SnapImage.Name = sName
                ' The counter only advances when the name actually uses it, either through the
                ' numeric suffix or an "=" field in the format; for example, a start value of 5
                ' names this image with 5 and the next one with 6.
                If m_bNumberSuffix OrElse m_AutoNameFormat.Contains("=") Then m_StartAtSuffix += 1
            Else
                sName = CaptureDeviceStatus1.SnapImage.Name
            End If

        Catch ex As Exception
            Dim sMessage As String = ex.Message
            If objImg Is Nothing Then CaptureDeviceStatus1.SnapImage = Nothing
            If Not m_MultiStatusDlg Is Nothing Then
                RemoveHandler m_MultiStatusDlg.MultiFrameStatusControl.btnCancel.Click, AddressOf MultiFrameCancel
                m_MultiStatusDlg.Close()
                m_MultiStatusDlg = Nothing
            End If
            If objImg Is Nothing Then MsgBox(sMessage, MsgBoxStyle.OkOnly, My.Resources.sCapture)
        End Try

        'Update Monitors that device is no longer snapping (synchronous capture only)
        m_bSnapInProgress = False

        ' Nothing in this block may stop the capture; any failure, including a Nothing SnapImage
        ' after a failed EndStream, is swallowed and skips ApplyCharacteristics.
        Try
            If m_bDynamicAutoRangeOn Then
                If Not m_CaptureView Is Nothing Then
                    ' With a preview open, the snap gets the same black and white levels as the
                    ' preview, so it looks the same as what the user just saw.
                    CaptureDeviceStatus1.SnapImage.LookupTable.EnableBWLevels = True
                    CaptureDeviceStatus1.SnapImage.LookupTable.WhiteLevel = m_PreviewWhiteLevel
                    CaptureDeviceStatus1.SnapImage.LookupTable.BlackLevel = m_PreviewBlackLevel
                Else
                    ' Without a preview there are no levels to copy, so the table is reset
                    ' instead.
                    CaptureDeviceStatus1.SnapImage.LookupTable.Reset(4)
                End If
                CaptureDeviceStatus1.SnapImage.LookupTable.Realize()
            End If

            ApplyCharacteristics(objImg)
        Catch ex As Exception

        End Try

        'Synchronous capture
        If bIsSynchronous AndAlso Not CaptureDeviceStatus1.bSyncCapture Then m_AcquiringCaptDevices.Remove(CaptureDeviceStatus1)

        'ok. now change SimCal calibration marker pt if asked to by the user
        If m_bSCalMarker Then
            Try
                m_McSCalibrationAddin.SetCalibrationMarker(False)
            Catch ex As Exception

            End Try
        End If


        ' m_CaptureImage is set to the new image before the date/time stamp is created.
        m_CaptureImage = CaptureDeviceStatus1.SnapImage
        If m_bDateTimeStamp Then DateTimeStampCreate()

        Try
            Dim sPromptedName As String = ""
            If m_bPromptFilename AndAlso m_bAcquireFile Then
                ' InputBox returns an empty string both on Cancel and on blank input, and either
                ' one falls back to the automatic name.
                sPromptedName = InputBox(My.Resources.sPromptFilename, My.Resources.sCapture, sName)
                If sPromptedName = "" Then
                    'just continue on to saving file with automatic name
                ElseIf InStr(sPromptedName, "\") > 0 OrElse InStr(sPromptedName, "/") > 0 Then
                    ' Path separators are stripped rather than rejected; for example, "run/01"
                    ' becomes "run01", and the user is told why.
                    sPromptedName = Replace(sPromptedName, "\", "")
                    sPromptedName = Replace(sPromptedName, "/", "")
                    MsgBox(My.Resources.cLocAvoidFunkyCharas, MsgBoxStyle.OkOnly, My.Resources.sCapture)
                End If
            End If


            'Do we need to acquire to db?
            If m_bAcquireFile Then
                ' This save and the next one are mutually exclusive, so when m_bAcquireFile is on
                ' exactly one file save happens, using either the image's own name or the prompted
                ' name.
                If Not m_bPromptFilename OrElse sPromptedName = "" Then
                    AcquireSaveToFile(CaptureDeviceStatus1.SnapImage, CaptureDeviceStatus1.SnapImage.Name, CaptDevice, CaptureDeviceStatus1.iInfoIndex)
                    CaptureDeviceStatus1.SnapImage.Modified = True
                End If
            End If
            If m_bPromptFilename AndAlso m_bAcquireFile AndAlso sPromptedName <> "" Then
                AcquireSaveToFile(CaptureDeviceStatus1.SnapImage, sPromptedName, CaptDevice, CaptureDeviceStatus1.iInfoIndex)
                CaptureDeviceStatus1.SnapImage.Modified = True
            End If

            If m_bAcquireDB Then
                If m_bDBPromptName Then
                    Dim sPromptedImageName As String = ""
                    sPromptedImageName = InputBox(My.Resources.sPromptImageName, My.Resources.sCapture, sName)
                    If Not sPromptedImageName = "" Then
                        If InStr(sPromptedImageName, "\") > 0 OrElse InStr(sPromptedImageName, "/") > 0 Then
                            sPromptedImageName = Replace(sPromptedImageName, "\", "")
                            sPromptedImageName = Replace(sPromptedImageName, "/", "")
                            MsgBox(My.Resources.cLocAvoidFunkyCharas, MsgBoxStyle.OkOnly, My.Resources.sCapture)
                        End If
                        ' Renaming the image here also changes the name used below to find its
                        ' window for docking.
                        CaptureDeviceStatus1.SnapImage.Name = sPromptedImageName
                    End If
                End If
                AcquireSaveToDB(CaptureDeviceStatus1.SnapImage)
            End If
        Catch ex As Exception
            m_App.ShowError(My.Resources.sCapture, ex)
        End Try

        'Dock preview view window of captured image 
        If Not m_CaptureView Is Nothing AndAlso Not CaptureDeviceStatus1.SnapImage Is Nothing Then
            Dim SnapWindow As QuavoFen.IQL.Application.McWindow = CType(m_App.Windows.Item(CaptureDeviceStatus1.SnapImage.Name), QuavoFen.IQL.Application.McWindow)
            If Not SnapWindow Is Nothing Then
                ' The first snap docks on the right and its bar is kept in m_snapBar; later snaps
                ' are docked into that same bar with no side.
                m_snapBar = m_App.Windows().DockWindow(SnapWindow, IIf(m_snapBar Is Nothing, DevComponents.DotNetBar.eDockSide.Right, DevComponents.DotNetBar.eDockSide.None), m_snapBar)
            End If

            'Activate the preview view
            Dim PreviewWindow As QuavoFen.IQL.Application.McWindow = CType(m_App.Windows.Item(m_CaptureView.ImageToDisplay.Name), QuavoFen.IQL.Application.McWindow)
            If Not PreviewWindow Is Nothing Then
                PreviewWindow.Activate()
            End If
        End If

        If Not m_CaptureView Is Nothing Then
            'Set the "PreviewImage" property of the displayed preview image based on
            'whether the preview is on or off at the end of capture.
            Dim iIsPrevIm As Integer
            ' The property is added only when absent, so the value recorded at the first completed
            ' capture is kept on later captures.
            If Not m_CaptureView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") Then
                iIsPrevIm = IIf(CaptDevice.IsPreviewOn, 1, 0)
                m_CaptureView.ImageToDisplay.Properties.Add("PreviewImage", iIsPrevIm, "_Capture")
            End If

            'Add the "CaptureDevice" property to the displayed preview image.
            'If the capture device is live preview, it is stored in the 
            'property bag as the capture device
            'Otherwise, it is set to null
            If Not m_CaptureView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") Then
                ' The device is stored only while it is live-previewing; otherwise Nothing is
                ' stored in the property bag.
                Dim capDevice As McCaptDevice = IIf(CaptDevice.IsPreviewOn, CaptDevice, Nothing)
                m_CaptureView.ImageToDisplay.Properties.Add("CaptureDevice", capDevice, "_Capture")
            End If
        End If

        If Not m_FPSTimer Is Nothing Then
            ' m_bRestartFPSTimer is cleared whether or not the timer exists, so a restart request
            ' applies to one stream only.
            If m_bRestartFPSTimer Then m_FPSTimer.Start()
        End If
        m_bRestartFPSTimer = False
        System.Windows.Forms.Cursor.Current = CursorPrevious
        m_bProcessingSnapComplete = False
    End Sub


    ''' <summary>
    ''' Runs once per arriving frame and drives the dialog's progress bar from the running count
    ''' m_CurrentFrame.
    ''' </summary>
    Private Sub CaptDevice_StreamFrame(ByVal CaptDevice As QuavoFen.IQL.Capture.McCaptDevice, ByVal CaptFrame As QuavoFen.IQL.Capture.McCaptFrame)
        m_CurrentFrame += 1
        If Not m_MultiStatusDlg Is Nothing Then
            m_MultiStatusDlg.MultiFrameStatusControl.pbarCompleteFrames.Value = m_CurrentFrame
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Text = m_CurrentFrame.ToString
            ' Refresh repaints the label immediately instead of waiting for a paint message while
            ' frames keep arriving.
            m_MultiStatusDlg.MultiFrameStatusControl.lblFrames.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Controls with any key other than "Simulation" are always allowed through untouched.
    ''' </summary>
    Private Sub m_mcPanels_BeforeAddControl(ByVal control As System.Windows.Forms.Control, ByVal key As String, ByRef cancel As Boolean) Handles m_mcPanels.BeforeAddControl
        Dim DeviceInfo1 As CaptureDeviceInfo

        ' With no active device on m_Capture, the Simulation panel is allowed.
        If key = "Simulation" AndAlso m_Capture.ActiveDevice Is Nothing Then Exit Sub
        If key = "Simulation" Then
            For Each DeviceInfo1 In m_DeviceInfoList
                If (DeviceInfo1.CameraName = "Simulation") And DeviceInfo1.ActiveDevice Then
                    Exit Sub
                End If
            Next
            ' No device info marks Simulation as the active camera, so this add is cancelled and
            ' all capture panels are reloaded instead.
            cancel = True
            LoadAllCaptControlPanels(-1, True, False)
        End If
    End Sub

    Private Sub Panel_ControlRemoved(ByVal control As System.Windows.Forms.Control, ByVal key As String) Handles m_mcPanels.ControlRemoved
        ' Listeners are told first, and the panel is removed from m_CapturePanels afterwards, so
        ' during the event the panel can still be found by its key.
        RaiseEvent PanelControlRemoved(control, key)
        If TypeOf control Is McCapturePanel Then
            Dim capPanel1 As McCapturePanel = CType(control, McCapturePanel)
            m_CapturePanels.Remove(capPanel1.ControlKey)
        End If
    End Sub
    Private Sub Panel_AfterAddControl(ByVal Control As Object, ByVal Key As String) Handles m_mcPanels.ControlAdded
        If TypeOf Control Is McCapturePanel Then
            Dim capPanel1 As McCapturePanel = CType(Control, McCapturePanel)
            ' Panels are keyed by ControlKey, the same key Panel_ControlRemoved uses, so every add
            ' has a matching removal.
            m_CapturePanels.Add(capPanel1.ControlKey, capPanel1)
        End If
    End Sub

    Private Sub m_AppWindows_BeforeClose(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow, ByRef bCancel As Boolean)
        Dim ImageView1 As McImageView = Nothing
        Dim capturePreviewWindow As QuavoFen.IQL.Application.McWindow

        capturePreviewWindow = CType(Window, QuavoFen.IQL.Application.McWindow)
        ' Windows without an McImageView are ignored, and bCancel is never set, so no close is
        ' ever blocked.
        If capturePreviewWindow.DocumentViews.ContainsKey("McImageView") Then
            ImageView1 = CType(capturePreviewWindow.DocumentViews.Item("McImageView"), McImageView)
            If ImageView1.Control Is m_CaptureView Then
                'Capture window is being closed turn off preview
                If Not Me.GetDevice(-1) Is Nothing Then
                    ' The CameraPreview command is executed only while preview is on, so it
                    ' switches the preview off instead of on.
                    If Me.GetDevice(-1).IsPreviewOn Then m_App.Commands("CameraPreview").Execute()
                End If
                ' Clearing m_CaptureView makes StreamComplete skip the level copying, docking and
                ' preview tagging that need the preview view.
                m_CaptureView = Nothing
            End If
        End If
    End Sub

    Private Sub m_FPSTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_FPSTimer.Tick

        ' Any failure here, including GetDevice(-1) returning Nothing, is swallowed, so a tick
        ' without a usable device just leaves the label as it was.
        Try
            'Fire an event that updates statuses
            If Me.GetDevice(-1).Attributes.IsSupported("Preview FPS") Then
                ' The FPS value is only read from devices that support the "Preview FPS"
                ' attribute.
                m_FPSValue = Me.GetDevice(-1).Attributes.Item("Preview FPS").Value
                RaiseEvent UpdateFPSLabel(m_FPSValue)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub CaptDevice_AfterPreview(ByVal CaptDevice As QuavoFen.IQL.Capture.McCaptDevice, ByVal PreviewWindow As Object, ByVal PreviewType As QuavoFen.IQL.Capture.mcCaptPreviewWinType)
        ' Each time a preview ends or changes, the FPS label is reset to 0 until the timer reports
        ' a new value.
        RaiseEvent UpdateFPSLabel(0)
    End Sub

    ''****************************************************************************
    ''this event recieves notification that the application has been closed.   all this
    ''Addin needs to do ist destroy the dialogs it created.
    ''****************************************************************************
    Private Sub m_App_Shutdown()
        ' All teardown goes through CaptureCleanup.
        CaptureCleanup()
    End Sub


End Class
