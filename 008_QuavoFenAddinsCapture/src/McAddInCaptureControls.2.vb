' Provides the capture operations of an add-in that manages capture devices: starting and
' cancelling acquisitions, reporting which capture control panels are shown or supported,
' switching live preview in a view window, and saving or loading device settings files. Each
' public method first resolves the caller's device object with GetCaptDevice, which yields an
' index into m_DeviceInfoList, and then gets the McCaptDevice from FindCaptDevice. Running
' acquisitions are tracked as CaptureDeviceStatus entries in the shared m_AcquiringCaptDevices
' list. Acquire adds an entry, and a synchronous call waits until that entry's bStatusFlag is
' cleared, as CancelAcquire does. Preview state is held in m_CaptureView, which PreviewInWindow
' creates, reuses or drops.
Imports Extensibility
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Viewers.Image
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Application.Interop

Partial Public Class McAddInCaptureControls
    Implements IMcAddInCaptureControls, IRibbonExtensibility, IDTExtensibility2

#Region "Declarations"

    ''' <summary>
    ''' Raised by Serialize after a save or load: with True when the directory of the path used
    ''' differs from m_CurrentSettingsFilePath, or with False when only the file name differs from
    ''' m_CurrentSettingsFileName.
    ''' </summary>
    Public Event UpdateSettingsFileControl As IMcAddInCaptureControls.UpdateSettingsFileControlEventHandler Implements IMcAddInCaptureControls.UpdateSettingsFileControl

#End Region


#Region "Public Method"

    ''' <summary>
    ''' Returns False if the device cannot be resolved or the start fails. Chooses one of three
    ''' modes: a high-speed stream when m_bHiSpeedStream and m_bMovie are set and the frame count
    ''' fits the device's fast-frame limit, a timed acquisition when only m_bMovie is set, or a
    ''' single snap. In synchronous mode it does not return until the acquisition's status entry is
    ''' cleared.
    ''' </summary>
    Public Function Acquire(ByVal CaptDevice As Object, ByVal bSyncAcquire As Boolean, Optional ByVal ImageFlags As mcImageCreateFlags = CType(0, mcImageCreateFlags), Optional ByVal Image As McImage = Nothing) As Boolean Implements IMcAddInCaptureControls.Acquire
        Dim bRet As Boolean = False
        Dim CaptDevInfo As CaptureDeviceInfo
        Dim CaptDevStatus As CaptureDeviceStatus
        Dim lIndex As Int32
        Dim lListIndex As Int32 = 0
        Dim CaptDev As McCaptDevice
        Dim Chnl As Object = Nothing
        lIndex = 0

        CaptDevStatus = New CaptureDeviceStatus
        CaptDevInfo = New CaptureDeviceInfo

        If Not GetCaptDevice(CaptDevice, lListIndex, CaptDevInfo) Then
            Return False
        End If
        ' lListIndex was filled in by GetCaptDevice and selects the matching entry of
        ' m_DeviceInfoList.
        CaptDev = FindCaptDevice(m_DeviceInfoList(lListIndex))

        CaptDevStatus.CaptDevice = CaptDev
        CaptDevStatus.bStatusFlag = True
        CaptDevStatus.iStatusCode = 0
        CaptDevStatus.bSyncCapture = bSyncAcquire
        ' Add returns the new entry's position. lIndex is kept so that the error paths and the
        ' synchronous wait can find and remove this same entry.
        lIndex = m_AcquiringCaptDevices.Add(CaptDevStatus)
        ' iListIndex takes the ListIndex from CaptDevInfo, while iInfoIndex takes the index used
        ' into m_DeviceInfoList.
        CaptDevStatus.iListIndex = CaptDevInfo.ListIndex
        CaptDevStatus.iInfoIndex = lListIndex
        ' The FPS timer is paused while acquiring, and m_bRestartFPSTimer records whether it was
        ' running so that the snap failure path can start it again.
        If Not IsNothing(m_FPSTimer) AndAlso m_FPSTimer.Enabled Then
            m_FPSTimer.Stop()
            m_bRestartFPSTimer = True
        Else
            m_bRestartFPSTimer = False
        End If

        If Not IsNothing(m_CaptureView) Then
            ' The lookup table is cast to IMcLookupTable2 to read the preview's current white and
            ' black levels before the acquisition changes the view.
            m_PreviewWhiteLevel = CType(m_CaptureView.ImageToDisplay.LookupTable, IMcLookupTable2).WhiteLevel
            m_PreviewBlackLevel = CType(m_CaptureView.ImageToDisplay.LookupTable, IMcLookupTable2).BlackLevel
        End If

        Dim FastFrames As Int32 = FastFramesCount(CaptDev)
        ' Example: if FastFramesCount returns 100, a stream of 80 frames takes the stream path,
        ' but a stream of 120 frames falls through to the timed path below.
        If m_bHiSpeedStream AndAlso m_bMovie AndAlso m_NumStreamFrames <= FastFrames Then
            Try
                StartStreamAcquire(CaptDev, ImageFlags, lIndex)
            Catch ex As Exception
                ' If the stream cannot start, the status entry added above is removed so that no
                ' stale entry is left in the list.
                m_AcquiringCaptDevices.RemoveAt(lIndex)
                Return False
            End Try

        ElseIf m_bMovie Then
            Dim bTurnPreviewBack2 As Boolean
            Dim bSaveHiSpeedStream As Boolean
            Dim TempTime As DateTime

            ' TurnPreviewOffOn returns the previous preview state. That state is saved here and
            ' handed back after the timed acquisition so the preview ends as it began.
            bTurnPreviewBack2 = TurnPreviewOffOn(CaptDev, False)

            ' While DoTimedAcquire runs, it sees m_bHiSpeedStream as False and m_TimedStreamTime
            ' as the OLE base date. Both values are put back right after the call.
            If m_bHiSpeedStream Then
                TempTime = m_TimedStreamTime
                m_TimedStreamTime = DateTime.FromOADate(0)
                m_bHiSpeedStream = False
                bSaveHiSpeedStream = True
            End If
            DoTimedAcquire(CaptDev, ImageFlags, lIndex)

            If bSaveHiSpeedStream Then
                m_TimedStreamTime = TempTime
                m_bHiSpeedStream = True
            End If

            TurnPreviewOffOn(CaptDev, bTurnPreviewBack2)
            ' The timed path returns here, so it skips the synchronous wait below and leaves its
            ' status entry in the list.
            Return True

        Else

            ' IsSupported reports support as 1. A status window is shown only when attribute 49 is
            ' supported and its value is above 1000, and that value is passed to the window.
            If CType(CaptDev, IMcCaptDevice2).Attributes.IsSupported(CType(49, mcCaptAttrIDs)) = 1 Then
                Dim dExposureTime As Double = CType(CType(CaptDev, IMcCaptDevice2).Attributes.Item(CType(49, mcCaptAttrIDs)), IMcCaptDevAttribute2).Value
                If dExposureTime > 1000 Then
                    m_ExposureTimeDlg = New frmExposureStatus
                    m_ExposureTimeDlg.ExposureTime = dExposureTime
                    m_ExposureTimeDlg.Show(QuavoFen.IQL.Application.McApplication.ThisApplication.MainForm)
                End If
            End If


            Try
                ' BeginSnap only starts the snap; it is passed Nothing as the channel.
                CType(CaptDev, IMcCaptDevice2).BeginSnap(ImageFlags, Chnl)
            Catch ex As Exception
                ' A snap that fails to start undoes each step taken above: the status window is
                ' closed, the FPS timer is restarted if it had been running, and the status entry
                ' is removed.
                If Not IsNothing(m_ExposureTimeDlg) Then
                    m_ExposureTimeDlg.Close()
                    m_ExposureTimeDlg = Nothing
                End If
                If m_bRestartFPSTimer AndAlso Not IsNothing(m_FPSTimer) Then
                    m_FPSTimer.Start()
                End If
                m_AcquiringCaptDevices.RemoveAt(lIndex)
                Return False
            End Try
        End If

        ' The loop pumps window messages so that handlers running on this thread get the chance to
        ' clear bStatusFlag. Sleep(0) gives up the rest of the time slice on each pass.
        If bSyncAcquire Then
            While CType(m_AcquiringCaptDevices(lIndex), CaptureDeviceStatus).bStatusFlag
                Application.DoEvents()
                System.Threading.Thread.Sleep(0)
            End While
            ' A synchronous caller removes its own entry here, which is why CancelAcquire leaves
            ' synchronous entries in place.
            m_AcquiringCaptDevices.RemoveAt(lIndex)

        End If
        Return True
    End Function

    ''' <summary>
    ''' Finds the first acquisition entry whose device has the same DevName and clears its flag,
    ''' which also ends a synchronous wait in Acquire. Returns True when an entry matched, and False
    ''' when the device cannot be resolved or nothing is acquiring on it.
    ''' </summary>
    Public Function CancelAcquire(ByVal CaptDevice As Object) As Boolean Implements IMcAddInCaptureControls.CancelAcquire
        Dim CaptDevStatus As New CaptureDeviceStatus
        Dim i As Int32
        Dim bCanceled As Boolean
        Dim bTurnPreviewBack As Boolean
        Dim lListIndex As Int32 = 0
        Dim CaptDev As McCaptDevice

        i = 0
        bCanceled = False
        bTurnPreviewBack = False

        If Not GetCaptDevice(CaptDevice, lListIndex) Then
            Return False
        End If
        CaptDev = FindCaptDevice(m_DeviceInfoList(lListIndex))

        ' After Exit For, CaptDevStatus still holds the matched entry, and the code below relies
        ' on that.
        For Each CaptDevStatus In m_AcquiringCaptDevices
            If CaptDevStatus.CaptDevice.DevName = CaptDev.DevName Then
                CaptDevStatus.bStatusFlag = False
                bCanceled = True
                Exit For
            End If
            i = i + 1
        Next

        If bCanceled Then
            ' The device's stream or snap is ended only when m_bProcessingSnapComplete is not set.
            ' In both branches the second argument is True.
            If Not m_bProcessingSnapComplete Then
                If m_bHiSpeedStream AndAlso m_bMovie Then
                    CaptDev.EndStream(m_CaptFrames, True, bTurnPreviewBack)
                Else
                    CaptDev.EndSnap(True, bTurnPreviewBack)
                End If
                ' Only asynchronous entries are removed here; a synchronous one is removed by
                ' Acquire's wait loop once it sees the cleared flag.
                If Not CaptDevStatus.bSyncCapture Then
                    m_AcquiringCaptDevices.Remove(CaptDevStatus)
                End If
            End If
            ' No SnapComplete follows a cancelled snap, so its exposure status window is closed here.
            If m_ExposureTimeDlg IsNot Nothing Then
                m_ExposureTimeDlg.Close()
                m_ExposureTimeDlg = Nothing
            End If
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Maps a panel key, plus the preview flag where it matters, to a panel name and reports
    ''' whether m_mcPanels holds a control by that name. Example: "CaptMainPanel" with bPreview True
    ''' and camera name "Cam" looks up "CaptPreviewControl - Cam". The timed-acquisition, date-time
    ''' and settings-file panels have no camera suffix. Unknown keys return False.
    ''' </summary>
    Public Function IsCaptControlPanelVisible(ByVal CaptDevice As Object, ByVal CaptPanel As String, ByVal bPreview As Boolean) As Boolean Implements IMcAddInCaptureControls.IsCaptControlPanelVisible
        Dim CaptDevInfo As New CaptureDeviceInfo
        Dim sPanel As String

        If Not GetCaptDevice(CaptDevice, , CaptDevInfo) Then
            Return False
        End If

        Select Case CaptPanel
            Case "CaptMainPanel"
                If bPreview Then
                    sPanel = "CaptPreviewControl - " & CaptDevInfo.CameraName
                Else
                    sPanel = "CaptAcquireControl - " & CaptDevInfo.CameraName
                End If
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
            Case "CaptEnhancePanel"
                If bPreview Then
                    sPanel = "CaptAdvPreviewEnhance - " & CaptDevInfo.CameraName
                Else
                    sPanel = "CaptAdvAcquireEnhance - " & CaptDevInfo.CameraName
                End If
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
            Case "CaptRegionPanel"
                If bPreview Then
                    sPanel = "CaptRegionPreviewControl - " & CaptDevInfo.CameraName
                Else
                    sPanel = "CaptRegionAcquireControl - " & CaptDevInfo.CameraName
                End If
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
            Case "CaptWhiteBalPanel"
                sPanel = "CaptWhiteBalance - " & CaptDevInfo.CameraName
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
            Case "CaptTimedAcqPanel"
                sPanel = "CaptTimedAcqOptions"
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
            Case "CaptDateTimePanel"
                sPanel = "CaptDateTimeOptions"
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If

            Case "CaptCustomPanel"
                sPanel = "CaptCustomControl - " & CaptDevInfo.CameraName
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
            Case "CaptSettingsFilePanel"
                sPanel = "CaptSettingsFileOptions"
                If m_mcPanels.Control(sPanel) IsNot Nothing Then
                    Return True
                End If
        End Select
        Return False
    End Function
    ''' <summary>
    ''' The argument is used only to check that the device resolves; support is then tested on
    ''' m_CaptDevice. A panel counts as available when any of its listed attributes reports 1.
    ''' "CaptCustomPanel" is always available, and keys that are not listed return False.
    ''' </summary>
    Public Function IsCaptControlPanelAvailable(ByVal CaptDevice As Object, ByVal CaptPanel As String) As Boolean Implements IMcAddInCaptureControls.IsCaptControlPanelAvailable
        Dim CaptDevInfo As New CaptureDeviceInfo

        If Not GetCaptDevice(CaptDevice, , CaptDevInfo) Then
            Return False
        End If

        Select Case CaptPanel
            Case "CaptMainPanel"
                If m_CaptDevice.Attributes.IsSupported(CType(49, mcCaptAttrIDs)) = 1 OrElse _
                        m_CaptDevice.Attributes.IsSupported("OCGM") = 1 OrElse _
                        m_CaptDevice.Attributes.IsSupported(CType(88, mcCaptAttrIDs)) = 1 OrElse _
                        m_CaptDevice.Attributes.IsSupported(CType(52, mcCaptAttrIDs)) = 1 OrElse _
                        m_CaptDevice.Attributes.IsSupported(CType(91, mcCaptAttrIDs)) = 1 OrElse _
                        m_CaptDevice.Attributes.IsSupported(CType(14, mcCaptAttrIDs)) = 1 OrElse _
                        m_CaptDevice.Attributes.IsSupported(CType(56, mcCaptAttrIDs)) = 1 Then
                    Return True
                End If
            Case "CaptEnhancePanel"
                If m_CaptDevice.Attributes.IsSupported(CType(53, mcCaptAttrIDs)) = 1 OrElse _
                   m_CaptDevice.Attributes.IsSupported(CType(97, mcCaptAttrIDs)) = 1 OrElse _
                   m_CaptDevice.Attributes.IsSupported(CType(54, mcCaptAttrIDs)) = 1 OrElse _
                   m_CaptDevice.Attributes.IsSupported(CType(10, mcCaptAttrIDs)) = 1 OrElse _
                   m_CaptDevice.Attributes.IsSupported(CType(9, mcCaptAttrIDs)) = 1 OrElse _
                   m_CaptDevice.Attributes.IsSupported(CType(16, mcCaptAttrIDs)) = 1 OrElse _
                   m_CaptDevice.Attributes.IsSupported(CType(15, mcCaptAttrIDs)) = 1 Then
                    Return True
                End If
            Case "CaptRegionPanel"
                If m_CaptDevice.Attributes.IsSupported(CType(48, mcCaptAttrIDs)) = 1 Then
                    Return True
                End If
            Case "CaptWhiteBalPanel"
                If m_CaptDevice.Attributes.IsSupported(CType(72, mcCaptAttrIDs)) = 1 Then
                    Return True
                End If
            Case "CaptCustomPanel"
                Return True
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Measurements saved in m_PreviewBackup are reapplied only when the XML is not empty and the
    ''' image has exactly the saved width and height. Any parse error is ignored, so the image is
    ''' then left with the measurements it already had.
    ''' </summary>
    Private Sub RestoreOverlays(ByVal image As McImage)
        If image Is Nothing Then Exit Sub

        If m_PreviewBackup.MeasurementsXML.Length > 0 Then
            If m_PreviewBackup.ImageSize.Width = image.Width AndAlso m_PreviewBackup.ImageSize.Height = image.Height Then
                Try
                    image.MeasurementsData.SetMeasurementsFromXMLString(m_PreviewBackup.MeasurementsXML)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Window types that are not recognised are treated as "StandardViewer". Turning preview on
    ''' reuses m_CaptureView or, for the standard viewer, creates a new image view. Turning it off
    ''' first backs up the overlays. Returns False when the device cannot be resolved or there is no
    ''' view to act on, for example a non-standard window type with no existing view.
    ''' </summary>
    Public Function PreviewInWindow(ByVal CaptDevice As Object, ByVal bPreviewOn As Boolean, _
                                                           ByVal PreviewWindowType As String) As Boolean Implements IMcAddInCaptureControls.PreviewInWindow
        Dim CaptDevInfo As New CaptureDeviceInfo
        Dim CapWin As McWindow = Nothing
        Dim lListIndex As Int32
        Dim CaptDevice1 As McCaptDevice = Nothing
        Dim newView As IMcDocumentView = Nothing
        If Not (PreviewWindowType.Equals("ViewerGrading") OrElse PreviewWindowType.Equals("ViewerSideBySide") OrElse PreviewWindowType.Equals("CaptureViewer") OrElse PreviewWindowType.Equals("StandardViewer")) Then
            PreviewWindowType = "StandardViewer"
        End If
        If Not GetCaptDevice(CaptDevice, lListIndex, CaptDevInfo) Then
            Return False
        End If

        ' When m_Capture is Nothing, CaptDevice1 stays Nothing, and the "CaptureDevice" property
        ' below is then added with Nothing.
        If Not m_Capture Is Nothing Then
            CaptDevice1 = FindCaptDevice(m_DeviceInfoList(lListIndex))
        End If

        If Not bPreviewOn Then
            If Not m_CaptureView Is Nothing Then
                'save image info
                BackupOverlays(m_CaptureView.ImageToDisplay)
            End If
        End If

        If bPreviewOn Then
            If PreviewWindowType.Equals("StandardViewer") Then
                If Not m_CaptureView Is Nothing Then
                    ' A view whose image is gone cannot be previewed into, so the reference is
                    ' dropped and a new view is created just below.
                    If m_CaptureView.ImageToDisplay Is Nothing Then
                        'Preview ON and stream save was pressed. Also the user may have closed the capture view
                        'Preview is ON but the Save button is ON and they want to go back to last image's folder
                        m_CaptureView = Nothing
                    End If
                End If
                'If m_CaptureView image is not nothing then could have pressed save and then press the stop snap codda
                If m_CaptureView Is Nothing Then
                    newView = m_App.Controllers.CreateDocumentView(Nothing, "McImageView")
                    m_CaptureView = newView.Control
                End If
            End If
            If Not m_CaptureView Is Nothing Then
                Preview(CaptDevice, True, m_CaptureView, CType(1, mcCaptPreviewWinType))

                ' Assigning the measurements view may throw; that failure is ignored so the
                ' preview still starts.
                Try
                    m_App.Measurements.View = m_CaptureView
                Catch ex As Exception
                End Try
                ApplyCharacteristics(m_CaptureView.ImageToDisplay)
                ' The Exists checks stop a second Add on an image that already carries these
                ' "_Capture" properties, and any values it already has are kept.
                If Not m_CaptureView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") Then
                    m_CaptureView.ImageToDisplay.Properties.Add("PreviewImage", 1, "_Capture")
                End If
                If Not m_CaptureView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") Then
                    m_CaptureView.ImageToDisplay.Properties.Add("CaptureDevice", CaptDevice1, "_Capture")
                End If

                m_CaptureView.ImageToDisplay.DisplayName = My.Resources.cLivePreview
                ' newView is set only when the view was created in this call, so the window is
                ' added to m_App.Windows at most once per view.
                If PreviewWindowType.Equals("StandardViewer") AndAlso Not newView Is Nothing Then
                    m_App.Windows.Add(newView)
                End If

                StartStopTimer(bPreviewOn)
                DateTimeRefreshOverlay(m_bDateTimeStamp)
                If bPreviewOn Then
                    RestoreOverlays(m_CaptureView.ImageToDisplay)
                End If
                Return True
            End If
        Else
            If Not m_CaptureView Is Nothing Then
                Try
                    m_App.Measurements.View = Nothing
                Catch ex As Exception
                End Try
                Preview(CaptDevice, False, m_CaptureView, CType(1, mcCaptPreviewWinType))

                ' The PreviewImage flag is set to 0 rather than removed, so a later preview-on
                ' finds the property already there and does not add it again.
                If Not m_CaptureView.ImageToDisplay Is Nothing AndAlso m_CaptureView.ImageToDisplay.Properties.Exists("PreviewImage", "_Capture") Then
                    m_CaptureView.ImageToDisplay.Properties.Item("PreviewImage", "_Capture") = 0
                End If

                If Not m_CaptureView.ImageToDisplay Is Nothing AndAlso Not m_CaptureView.ImageToDisplay.Properties.Exists("CaptureDevice", "_Capture") Then
                    m_CaptureView.ImageToDisplay.Properties.Add("CaptureDevice", Nothing, "_Capture")
                End If

                'necessary when turning preview off from tool bar button
                If Not m_CaptureView.ImageToDisplay Is Nothing Then
                    m_CaptureView.ImageToDisplay.DisplayName = My.Resources.cUntitled
                End If
                ' Dropping the reference makes the next preview-on create a new window instead of
                ' reusing this one.
                If m_bPreviewNewWindow Then
                    m_CaptureView = Nothing
                End If

                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Saves (bStore True) or loads the device's settings file. With no FilePath, the path is the
    ''' stored folder plus file name; a one-time m_bUseFirstSettingsFile uses the first folder
    ''' instead and then does not record the path. Returns True without doing anything when the
    ''' device has no Settings object.
    ''' </summary>
    Public Function Serialize(ByVal CaptDevice As Object, ByVal bStore As Boolean, Optional ByVal FilePath As String = Nothing, Optional ByVal bStorePath As Boolean = True) As Boolean _
        Implements IMcAddInCaptureControls.Serialize

        Dim bPreviewOn As Boolean = False
        Dim CaptDevInfo As New CaptureDeviceInfo
        Dim CaptDev As McCaptDevice
        Dim iIndex As Int32
        Dim bFixPath As Boolean
        Dim sPath As String
        Dim IQLSettings As McSettings

        If Not GetCaptDevice(CaptDevice, iIndex, CaptDevInfo) Then
            Return False
        End If

        If m_Capture Is Nothing Then
            Return False
        End If

        CaptDev = FindCaptDevice(m_DeviceInfoList(iIndex))
        If CaptDev Is Nothing Then
            Return False
        End If

        If CaptDev.Settings Is Nothing Then
            Return True
        End If

        'calculate path
        If FilePath Is Nothing Then
            If m_App Is Nothing Then
                Return False
            End If
            If m_bUseFirstSettingsFile Then
                sPath = m_FirstSettingsFilePath & m_CurrentSettingsFileName
                m_bUseFirstSettingsFile = False
                bStorePath = False
            Else
                sPath = m_CurrentSettingsFilePath & m_CurrentSettingsFileName
            End If
        Else
            sPath = FilePath
        End If

        Try
            ' The preview is switched off around the save or load and restored afterwards. The
            ' catch block below restores it as well when an error occurs.
            bPreviewOn = TurnPreviewOffOn(CaptDev, False)

            If bStorePath Then
                Dim tempPath1 As String
                ' GetDirectoryName drops the trailing separator, so one is added back to match how
                ' m_CurrentSettingsFilePath is joined with the file name.
                tempPath1 = IO.Path.GetDirectoryName(sPath) & "\"

                ' The folder and name are written to the "Startup" settings section only when they
                ' change.
                IQLSettings = m_App.Settings("QuavoFen.Addins.Capture.McAddInCaptureControls", "Startup")

                If tempPath1 <> m_CurrentSettingsFilePath Then
                    m_CurrentSettingsFilePath = tempPath1
                    IQLSettings.Set("SettingsFilePath", m_CurrentSettingsFilePath)
                End If
                If IO.Path.GetFileName(sPath) <> m_CurrentSettingsFileName Then
                    m_CurrentSettingsFileName = IO.Path.GetFileName(sPath)
                    IQLSettings.Set("SettingsFileName", m_CurrentSettingsFileName)
                End If
            End If
            If bStore Then
                ' Application settings are gathered before the device settings are saved, and
                ' applied only after a load has completed.
                AppSettings(True)
                CaptDev.Settings.Save(sPath)
            Else
                CaptDev.Settings.Load(sPath)
                ' The capture region is reset only when loading from the default path (no FilePath
                ' given) with the "ResetCaptureRegion" option set.
                If String.IsNullOrEmpty(FilePath) And CaptOption("ResetCaptureRegion", False) Then
                    ResetCaptureRegion(CaptDev)
                End If
                AppSettings(False)
            End If

            TurnPreviewOffOn(CaptDev, bPreviewOn)

            ' A folder change raises the event with True and suppresses the file-name event; a
            ' change of file name alone raises it with False.
            bFixPath = False
            If IO.Path.GetDirectoryName(sPath) <> m_CurrentSettingsFilePath Then

                RaiseEvent UpdateSettingsFileControl(True)
                bFixPath = True
            End If
            If (IO.Path.GetFileName(sPath) <> m_CurrentSettingsFileName) AndAlso Not bFixPath Then
                RaiseEvent UpdateSettingsFileControl(False)
            End If

        Catch ex As Exception
            ' Any failure turns the preview back on if it had been on, and the method returns
            ' False.
            If bPreviewOn Then
                TurnPreviewOffOn(CaptDev, True)
            End If
            Return False
        End Try
        Return True
    End Function

#End Region


End Class
