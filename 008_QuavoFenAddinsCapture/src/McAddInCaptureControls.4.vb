Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Partial Public Class McAddInCaptureControls

#Region "Basic Capture Control Panel related properties"

    Public Sub ResetToDefaults() Implements IMcAddInCaptureControls.ResetToDefaults

        Dim bPreviewState As Boolean
        For Each m_CaptDevice In m_Capture.Devices
            'Have to close preview and reopen at the end for reset to take effect on later captures
            bPreviewState = TurnPreviewOffOn(m_CaptDevice) 'Other than for parallel cameras, looks like no need to reset as it would seem atribute change takes effect immediatly even while capture device is live
            ' Reset runs while preview is stopped. The call below restores each device's previous
            ' preview state rather than forcing preview on.
            m_CaptDevice.Attributes.ResetToDefault()
            TurnPreviewOffOn(m_CaptDevice, bPreviewState)
        Next

        m_SelectedDateTimeFormat = m_SelectedDateTimeFormatDefault
        m_NumStreamFrames = m_NumStreamFramesDefault
        m_bHiSpeedStream = m_bHiSpeedStreamDefault
        ' A time-only string parses to today's date at 00:00:01, so only the one-second time part
        ' is meaningful.
        m_TimedStreamTime = DateTime.Parse("00:00:01")
        m_bSCalMarker = m_bSCalMarkerDefault

        'Stream related
        m_CurrentSettingsFileName = cCurrentSettingsFileNameDefault
        m_CurrentSettingsFilePath = m_App.Path(mcPathType.mcPathInitialization)
        m_bDynamicAutoRangeOn = m_bDynamicAutoRangeOnDefault
        m_bDynamicAutoExpOn = m_bDynamicAutoExpOnDefault

        m_AcqCustomBinValue(0) = m_CustomBinValueDefault
        m_AcqCustomBinValue(1) = m_CustomBinValueDefault
        m_PvwCustomBinValue(0) = m_CustomBinValueDefault
        m_PvwCustomBinValue(1) = m_CustomBinValueDefault

        m_CaptMainLocked = CaptLockState.clsLocked
        m_CaptEnhanceLocked = CaptLockState.clsLocked
        m_CaptRegionLocked = CaptLockState.clsLocked

        ':::::::::File Save related
        m_AutoNamePrefix = My.Resources.sCapture
        m_AutoNameFormat = m_AutoNameFormatDefault
        m_bNumberSuffix = m_bNumberSuffixDefault
        m_StartAtSuffix = m_StartAtSuffixDefault
        m_MinDigitsSuffix = m_MinDigitsSuffixDefault
        m_bAcquireFile = m_bAcquireFileDefault
        ' This is plain concatenation, so the result is a valid folder only if m_App.Path ends
        ' with a backslash.
        m_FilePath = m_App.Path + "Images\"
        m_FileFormat = m_FileFormatDefault
        m_FileCompression = m_FileCompressionDefault
        m_FileQuality = m_FileQualityDefault

        'Database related
        m_bAcquireDB = m_bAcquireDBDefault
        m_DBDestination = m_DBDestinationDefault
        m_bDBPromptName = m_bDBPromptNameDefault
        m_DBStorageMode = m_DBStorageModeDefault
        m_bResetCaptureRegion = m_bResetCaptureRegionDefault
        m_bPreviewNewWindow = m_bPreviewNewWindowDefault
        m_bOpenSettingsOnPreview = m_bOpenSettingsOnPreviewDefault
        m_bPromptFilename = m_bPromptFilenameDefault

        'Text dater time stamp related
        m_DateTimeTextSize = m_DateTimeTextSizeDefault
        m_DateTimeFontBold = m_DateTimeFontBoldDefault
        m_DateTimeFontItalic = m_DateTimeFontItalicDefault
        m_bDateTimeAutoTextSize = m_bDateTimeAutoTextSizeDefault
        m_DateTimeTextColor = RGB(0, 255, 0)
        m_DateTimeFontName = m_DateTimeFontNameDefault
        m_dDateTimeAutoTextSize = m_dDateTimeAutoTextSizeDefault
        m_DateTimeTextPosition = m_DateTimeTextPositionDefault

        ' m_NumStreamFrames is reset above before this call, so the MultiFrameAcquire event raised
        ' by RefreshMovie carries the default frame count.
        Call RefreshMovie(m_bMovieDefault)
        Call RefreshDateTimeStamp(m_bDateTimeStampDefault)
        ' This call is needed because RefreshDateTimeStamp refreshes the panel only when the stamp
        ' state actually changes.
        Call RefreshCapturePanel()

    End Sub

    Private Sub RefreshMovie(ByVal value As Boolean)
        ' Execute is called without an argument and only when the state differs, so the command
        ' acts as a toggle. Calling it when the state already matches would flip the camera the
        ' wrong way. If the command is missing, the field still changes and the event is still
        ' raised.
        If m_bMovie <> value Then
            Dim oCommand As McCommand = m_App.Commands.Item("CameraMovie")
            If Not oCommand Is Nothing Then
                Call oCommand.Execute()
            End If
            m_bMovie = value

            RaiseEvent MultiFrameAcquire(m_NumStreamFrames)
        End If
    End Sub

    Private Sub RefreshDateTimeStamp(ByVal value As Boolean)
        ' This uses the same toggle pattern as RefreshMovie: the command runs once, and only when
        ' the requested state differs from m_bDateTimeStamp.
        If m_bDateTimeStamp <> value Then
            Dim oCommand As McCommand = m_App.Commands.Item("CameraDateTimeStamp")
            If Not oCommand Is Nothing Then
                Call oCommand.Execute()
            End If
            m_bDateTimeStamp = value

            RefreshCapturePanel()

        End If
    End Sub

    '***** SUB forces load of settings file list upon settingsfile drop down first click ****
    Public Sub UpdateSettingsFileList() Implements IMcAddInCaptureControls.UpdateSettingsFileList
        RaiseEvent UpdateSettingsFileControl(True)
    End Sub

    '****************************************************************
    '*** METHOD ControlName                                        **
    '*** Gets user visible control name of currently active device **
    '**************************************************************** 
    Private Function ControlName(ByVal CaptDevInfo As CaptureDeviceInfo) As String
        ' The empty name returned for Nothing also becomes a panel key in
        ' LoadAllCaptControlPanels.
        If CaptDevInfo Is Nothing Then
            Return "" 'Careful if addin name for capture changes
        ElseIf CaptDevInfo.CameraName.Length > 0 Then
            Return CaptDevInfo.CameraName
        Else
            Return CaptDevInfo.ExtendedName
        End If
    End Function
    Public Function LoadAllCaptControlPanels(ByVal CaptDevice As Object, ByVal bPreview As Boolean, _
                                             Optional ByVal bUnload As Boolean = False) As Boolean _
                                             Implements IMcAddInCaptureControls.LoadAllCaptControlPanels

        'Sends request to CAM Add-In to open or close capture control panel for given device in the list of available devices
        'Inputs:
        '   CaptDevice: Device index, name of McCaptDevice object to be used in the call
        '   bUnload: When true, the panel is closed if it is open. 
        '           When false, the panel is opened if not done already, otherwise it is made the active panel. 
        Dim CaptDevInfo As New CaptureDeviceInfo
        Dim iDevIndex As Integer
        Dim bPreviewState As Boolean, bSuccess As Boolean = True

        bPreviewState = False
        ' When the device is not found, this returns before preview is touched.
        If Not Me.GetCaptDevice(CaptDevice, iDevIndex, CaptDevInfo) Then Return False

        Try
            ' If this throws, bPreviewState stays False, and the restore call after the panel
            ' change then leaves preview off.
            bPreviewState = TurnPreviewOffOn(FindCaptDevice(CaptDevInfo), False)
        Catch ex As Exception
        End Try

        If bUnload Then
            ' Panels are keyed by ControlName, so devices whose names resolve to the same text
            ' share one panel. Unloading a panel that is not open returns True.
            If m_mcPanels.Control(ControlName(CaptDevInfo)) IsNot Nothing Then
                bSuccess = m_mcPanels.Remove(ControlName(CaptDevInfo))
            End If
        Else
            If m_mcPanels.Control(ControlName(CaptDevInfo)) Is Nothing Then
                bSuccess = m_mcPanels.Add(New McCapturePanel(), _
                    ControlName(CaptDevInfo), ControlName(CaptDevInfo) + " " + My.Resources.sSettings, _
                    mcPanelLocation.mcPanelLocationFloating, New Rectangle(0, 0, 300, 800), mcControlType.mcPanelControl, "Simulation")
            Else
                ' An existing panel is only brought to the front and is not recreated, so its
                ' settings view is kept.
                m_mcPanels.ActiveControl = m_mcPanels.Control(ControlName(CaptDevInfo))
            End If
        End If

        Try
            TurnPreviewOffOn(FindCaptDevice(CaptDevInfo), bPreviewState)
        Catch ex As Exception
        End Try

        Return bSuccess

    End Function
#End Region
#Region "Capture common functions"
    '****************************************************************
    '*** METHOD GetCurrentDeviceInfo                               **
    '*** Updates list of available capture devices with names to  **
    '*** be used for the user interface, with a link to the IMc-  **
    '*** CaptDevice object. This information is used by several   **
    '*** procedures and it is organized as an arraylist           **
    '**************************************************************** 
    Private Function GetCurrentDeviceInfo() As ArrayList
        Dim iListIndex As Integer = -1
        Dim iIndex As Integer = 0, sCaptDevShortName As String, sCaptDevLongName As String, sCaptDevInfo As String
        Dim sCaptDevPortName As String, sCaptDevCamName As String
        Dim CaptDevInfoObj As CaptureDeviceInfo
        Dim sCaptDevCamMode As String

        ' The same list object is cleared and refilled on every call. Any list returned by an
        ' earlier call changes along with it.
        m_DeviceInfoList.Clear()

        If m_Capture Is Nothing Then
            Return m_DeviceInfoList
        End If

        For Each Cdev As McCaptDevice In m_Capture.Devices
            sCaptDevShortName = ""
            sCaptDevCamName = ""
            sCaptDevPortName = ""
            sCaptDevCamMode = ""
            sCaptDevLongName = ""
            sCaptDevInfo = ""

            If Cdev.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrCamShortName) = 1 Then
                sCaptDevShortName = Cdev.Attributes.Item(mcCaptAttrIDs.mcCaptAttrCamShortName).Value
            End If

            If Cdev.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrCamLongName) = 1 Then
                sCaptDevLongName = Cdev.Attributes.Item(mcCaptAttrIDs.mcCaptAttrCamLongName).Value
            End If

            If Cdev.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrCamName) = 1 Then
                ' A camera name equal to "Device #0" is treated as if no camera name were
                ' reported.
                If Cdev.Attributes.Item(mcCaptAttrIDs.mcCaptAttrCamName).Value <> "Device #0" Then
                    sCaptDevCamName = Cdev.Attributes.Item(mcCaptAttrIDs.mcCaptAttrCamName).Value
                End If
            End If

            If Cdev.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrCamMode) = 1 Then
                sCaptDevCamMode = Cdev.Attributes.Item(mcCaptAttrIDs.mcCaptAttrCamMode).Value
            End If

            ' The port-name attribute is tested with <> 0 here, while the other attributes are
            ' tested with = 1. Without that attribute, DevName is kept only when it names the
            ' simulation device.
            If Cdev.Attributes.IsSupported(mcCaptAttrIDs.mcCaptAttrDevPortName) <> 0 Then
                sCaptDevPortName = Cdev.Attributes.Item(mcCaptAttrIDs.mcCaptAttrDevPortName).Value
                If sCaptDevPortName.Contains("Capture Simulation") Then
                    sCaptDevPortName = "Simulation"
                End If
            Else
                sCaptDevPortName = Cdev.DevName
                If sCaptDevPortName.Contains("Capture Simulation") Then
                    sCaptDevPortName = "Simulation"
                Else
                    sCaptDevPortName = ""
                End If
            End If

            ' Naming precedence is short name, then long name, then camera name, then port name,
            ' then DevName. For example, short "AB", long "Model X" and mode "Fast" give
            ' ExtendedName "AB - Model X (Fast)" and CameraName "Model X (Fast)".
            If sCaptDevShortName <> "" Then
                sCaptDevInfo = sCaptDevShortName
                If sCaptDevLongName <> "" Then
                    sCaptDevInfo = sCaptDevInfo + " - " + sCaptDevLongName
                    sCaptDevCamName = sCaptDevLongName
                    If sCaptDevCamMode <> "" Then
                        sCaptDevInfo = sCaptDevInfo + " (" + sCaptDevCamMode + ")"
                        sCaptDevCamName = sCaptDevCamName + " (" + sCaptDevCamMode + ")"
                    End If
                Else
                    If sCaptDevCamName <> "" Then
                        sCaptDevInfo = sCaptDevInfo + " - " + sCaptDevCamName
                        sCaptDevCamName = sCaptDevCamName
                    End If
                End If
            Else
                If sCaptDevCamName <> "" Then
                    sCaptDevInfo = sCaptDevCamName
                    sCaptDevCamName = sCaptDevCamName

                ElseIf sCaptDevPortName <> "" Then
                    sCaptDevInfo = sCaptDevPortName
                    sCaptDevCamName = sCaptDevPortName
                    If sCaptDevCamMode <> "" Then
                        sCaptDevInfo = sCaptDevInfo + " (" + sCaptDevCamMode + ")"
                        sCaptDevCamName = sCaptDevCamName + " (" + sCaptDevCamMode + ")"
                    End If
                Else
                    sCaptDevInfo = Cdev.DevName
                    sCaptDevCamName = Cdev.DevName
                    If sCaptDevCamMode <> "" Then
                        sCaptDevInfo = sCaptDevInfo + " (" + sCaptDevCamMode + ")"
                        sCaptDevCamName = sCaptDevCamName + " (" + sCaptDevCamMode + ")"
                    End If
                End If

            End If


            CaptDevInfoObj = New CaptureDeviceInfo

            CaptDevInfoObj.DeviceIndex = iIndex
            CaptDevInfoObj.DeviceName = Cdev.DevName
            CaptDevInfoObj.CameraName = sCaptDevCamName
            CaptDevInfoObj.ExtendedName = sCaptDevInfo
            CaptDevInfoObj.SourceNum = Cdev.Source
            CaptDevInfoObj.ActiveDevice = False
            ' The active device is matched by DevName alone, so devices that share a DevName but
            ' differ in Source are all flagged active.
            If Not m_Capture.ActiveDevice() Is Nothing AndAlso Cdev.DevName = m_Capture.ActiveDevice().DevName Then
                CaptDevInfoObj.ActiveDevice = True
            End If

            ' Devices whose port name resolves to Simulation are listed only when the
            ' EnableSimulation setting is true. Because skipped devices take no index, DeviceIndex
            ' and ListIndex count listed devices only and can differ from the device's position in
            ' m_Capture.Devices.
            If Not sCaptDevPortName = "Simulation" Or _
                CBool(m_App.Settings(My.Resources._sModule, "Global").Get("EnableSimulation", False)) Then
                CaptDevInfoObj.ListIndex = m_DeviceInfoList.Add(CaptDevInfoObj)
                iIndex = iIndex + 1
            End If
        Next

        Return m_DeviceInfoList

    End Function
    Private Function GetCaptDevice(ByVal CaptDevice As Object, Optional ByRef iDevIndex As Integer = 0, _
                                   Optional ByRef CaptDevInfo As CaptureDeviceInfo = Nothing, _
                                   Optional ByRef CaptDevObject As McCaptDevice = Nothing) As Boolean
        'Returns info about capture device given the index to the device, instance name of the device, or a direct reference to 
        'an existing device object. 
        'Inputs:
        '   CaptDevice: Capture device index, name of McCaptDevice object 
        'Return Values:
        'iDevIndex:         index to device in array of available devices
        'CaptDevInfo object containing information about the requested device, with the following publicly available properties:
        '   CaptDevInfo.DeviceIndex:    Device index
        '   CaptDevInfo.DeviceName:     Device name (corresponds to the device instance nanme , unique). Sime as McCaptDevice.DevName
        '                               portion of the McCaptDevice object corresponding to the device in question
        '   CaptDevInfo.CameraName:     Camera nickname/model (same as attribute mcCaptAttrCamName)
        '   CaptDevInfo.ExtendedName    A string combining a code identifying the device (usualy an acronym for the manufacturer),
        '                               the camera nickname/Model and Mode.
        '   CaptDevInfo.SourceNum       Index to device if there are more than one device of the same type installed, starting from 0. 
        '                               This number is used to activate the device using the IMcCapture.Select(DevName, SourceNum ) method.
        '   CaptDevInfo.ActiveDevice    Boolean flag, true if this is the active device     
        '************************************************************************************************************************
        Dim CaptDevInfo1 As CaptureDeviceInfo = New CaptureDeviceInfo, bFound As Boolean = False

        ' Only a boxed Integer takes the index path. Short, Long and other numeric types fall
        ' through to the final Else and return False. A Nothing CaptDevice throws at GetType
        ' instead of returning False.
        If GetType(Integer).IsAssignableFrom(CaptDevice.GetType) Then
            iDevIndex = CInt(CaptDevice)
            If iDevIndex >= 0 Then
                If iDevIndex >= m_DeviceInfoList.Count Then
                    Return False
                End If
                CaptDevInfo1 = m_DeviceInfoList.Item(iDevIndex)
            ElseIf iDevIndex = -1 Then  'Active device requested
                iDevIndex = 0
                ' When a match is found, Exit For leaves CaptDevInfo1 holding it. That is what is
                ' copied to CaptDevInfo below.
                For Each CaptDevInfo1 In m_DeviceInfoList
                    If CaptDevInfo1.ActiveDevice Then
                        bFound = True
                        Exit For
                    End If
                    iDevIndex = iDevIndex + 1
                Next
                If Not bFound Then
                    Return False
                End If
            Else
                Return False
            End If
        ElseIf TypeOf CaptDevice Is String Then
            Dim DevName As String = CaptDevice
            iDevIndex = 0
            For Each CaptDevInfo1 In m_DeviceInfoList
                If CaptDevInfo1.DeviceName = DevName Then
                    bFound = True
                    Exit For
                End If
                iDevIndex = iDevIndex + 1
            Next
            If Not bFound Then
                Return False
            End If
        ElseIf TypeOf CaptDevice Is McCaptDevice Then
            Dim DevName As String = CType(CaptDevice, McCaptDevice).DevName
            iDevIndex = 0
            For Each CaptDevInfo1 In m_DeviceInfoList
                If CaptDevInfo1.DeviceName = DevName Then
                    bFound = True
                    Exit For
                End If
                iDevIndex = iDevIndex + 1
            Next
            If Not bFound Then
                Return False
            End If
        Else
            Return False
        End If

        ' The result is copied only into a reference the caller passed in as non-Nothing.
        ' LoadAllCaptControlPanels passes a New instance for this reason.
        If CaptDevInfo IsNot Nothing Then
            CaptDevInfo = CaptDevInfo1
        End If

        ' The device object is filled only when the caller passes a non-Nothing reference. With
        ' the default Nothing, this output is never set.
        If CaptDevObject IsNot Nothing Then
            ' The device object is located in m_Capture.Devices by device name and source.
            CaptDevObject = FindCaptDevice(CaptDevInfo1)
        End If

        Return True
    End Function

    Private Function FindCaptDevice(ByVal CaptDevInfo As CaptureDeviceInfo) As McCaptDevice
        If CaptDevInfo Is Nothing Then Return Nothing
        For Each Cdev As McCaptDevice In m_Capture.Devices
            If Cdev.DevName = CaptDevInfo.DeviceName AndAlso Cdev.Source = CaptDevInfo.SourceNum Then
                Return Cdev
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "Date/Time text overlay related"

    ''' <summary>
    ''' Stamps the snap just made (m_CaptureImage) as the preview shows the stamp: part 006's
    ''' active data overlay on the snap window's viewer writes the frame's time with the stamp's
    ''' settings, and is let go, leaving the text on the image.
    ''' </summary>
    Private Sub DateTimeStampCreate()
        Dim app As QuavoFen.IQL.Application.McApplication = CType(m_App, QuavoFen.IQL.Application.McApplication)
        DateTimeRefreshAppearance()
        Dim snapWin As McWindow = app.Windows.Item(CObj(m_CaptureImage))
        ' A time-lapse frame after the first goes into the sequence and has no window of its own.
        If snapWin Is Nothing Then Return
        Dim stamp As New QuavoFen.Viewers.Image.McActiveDataOverlay(app, CType(snapWin.DocumentView.Control, QuavoFen.IQL.Display.Viewer.McView))
        stamp.Clear()
    End Sub

    Private Sub StartStopTimer(ByVal bStartTimer As Boolean)
        Dim activeWin As McWindow
        Dim oActiveImageDataOverlay As QuavoFen.Viewers.Image.IMcActiveDataOverlay

        ' The overlay timer is changed only while the stamp is enabled and a preview image is
        ' displayed. Otherwise the call does nothing.
        If m_bDateTimeStamp _
        AndAlso Not m_PreviewView Is Nothing AndAlso Not m_PreviewView.ImageToDisplay Is Nothing Then

            activeWin = m_App.Windows.Item(m_PreviewView.ImageToDisplay.Name, -1)
            If Not activeWin Is Nothing Then
                oActiveImageDataOverlay = TryCast(activeWin.DocumentView, QuavoFen.Viewers.Image.IMcActiveDataOverlay)
                If Not oActiveImageDataOverlay Is Nothing Then
                    Dim oActiveImageDataOverlay1 As QuavoFen.Viewers.Image.McActiveDataOverlay = oActiveImageDataOverlay.ActiveDataOverlay
                    If Not oActiveImageDataOverlay1 Is Nothing Then
                        ' Starting sets an update interval of 500, and stopping sets it to 0.
                        oActiveImageDataOverlay1.UpdateInterval = If(bStartTimer, 500, 0)
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub DateTimeRefreshOverlay(Optional ByVal bVisible As Boolean = False)
        ' The persisted visibility always comes from m_bDateTimeStamp.
        m_App.Settings("Capture", "ActiveOverlay").Set("DateTimeStamp_Visible", m_bDateTimeStamp)
    End Sub

    ''' <summary>
    ''' Publishes the stamp's look and format (as the date/time options control does) to the
    ''' settings that the active data overlays of the preview and the snaps follow.
    ''' </summary>
    Private Sub DateTimeRefreshAppearance()
        With m_App.Settings("Capture", "ActiveOverlay")
            .Set("DateTimeStamp_FontName", m_DateTimeFontName)
            .Set("DateTimeStamp_FontBold", m_DateTimeFontBold)
            .Set("DateTimeStamp_FontItalic", m_DateTimeFontItalic)
            .Set("DateTimeStamp_TextColor", m_DateTimeTextColor)
            .Set("DateTimeStamp_DateTimeAutoText", m_bDateTimeAutoTextSize)
            .Set("DateTimeStamp_DateTimeAutoTextSize", m_dDateTimeAutoTextSize)
            .Set("DateTimeStamp_DateTimeTextSize", m_DateTimeTextSize)
            .Set("DateTimeStamp_DateTimeTextPosition", New String() {"TL", "TR", "BL", "BR"}(m_DateTimeTextPosition))
            .Set("DateTimeStamp_DateTimeTextFormat", DateTimeFormats(m_SelectedDateTimeFormat))
        End With
    End Sub

    Public ReadOnly Property DateTimeFormats() As Object
        Get
            ' The upper bound is 26, which gives 27 entries, indexes 0 to 26.
            ' SelectedDateTimeFormat is an index into this array. A new array is built on every
            ' read.
            Dim sFormats(26) As String
            sFormats(0) = "yyyy-MM-dd HH:mm:ss.fff"
            sFormats(1) = "d"
            sFormats(2) = "D"
            sFormats(3) = "MMMM d, yyyy"
            sFormats(4) = "M/d/yy"
            sFormats(5) = "yyyy-MM-dd"
            sFormats(6) = "dd-MMM-yy"
            sFormats(7) = "M.d.yyyy"
            sFormats(8) = "MMM d, yy"
            sFormats(9) = "d MMMM yyyy"
            sFormats(10) = "y"
            sFormats(11) = "g"
            sFormats(12) = "G"
            sFormats(13) = "o"
            sFormats(14) = "r"
            sFormats(15) = "s"
            sFormats(16) = "t"
            sFormats(17) = "T"
            sFormats(18) = "u"
            sFormats(19) = "F"
            sFormats(20) = "hh:mm tt"
            sFormats(21) = "hh:mm:ss tt"
            sFormats(22) = "hh:mm:ss.fff tt"
            sFormats(23) = "hh:mm:ss.ffffff tt"
            sFormats(24) = "hh:mm:ss.fff"
            sFormats(25) = "HH:mm:ss.ffffff"
            sFormats(26) = "0"
            Return sFormats
        End Get
    End Property

    Public Property SelectedDateTimeFormat(Optional ByVal bDefault As Boolean = False) As Integer _
        Implements IMcAddInCaptureControls.SelectedDateTimeFormat
        Get
            If bDefault Then
                Return m_SelectedDateTimeFormatDefault
            End If
            Return m_SelectedDateTimeFormat
        End Get
        Set(ByVal value As Integer)
            ' No range check is made here, so any integer is stored even if it falls outside the
            ' 27 DateTimeFormats entries.
            m_SelectedDateTimeFormat = value
        End Set
    End Property
#End Region
#Region "Global pixel format conversion routines (repetitively used)"

    ''' <summary>
    ''' Wrapper to CamAddin. Return may produce a null reference and affect subsequent statements. so danger.
    ''' </summary>
    Public Function GetMcImageType(ByVal pCaptDev As McCaptDevice, ByVal bAcq As Boolean) As QuavoFen.IQL.Engine.McImageType

        'Returns McImageType according to capture device current bit depth and pixel type, with no data truncation
        '   bAcq        Acquisition type if True, Preview flag if False
        'Returns:       mcImageTypeClass, or nothing if error

        Dim eMcDataRangeFlags As mcCaptAttRangeFlags
        Dim data1, list, fontdict, data2 As Object

        Dim componentType, bit As Integer
        Dim interpretation As mcInterpretation
        Dim dataType As QuavoFen.IQL.Engine.mcPixelDataType
        Dim bppItem As McCaptDevAttribute
        Dim attribs As McCaptDevAttributes

        list = Nothing : fontdict = Nothing : data1 = Nothing : data2 = Nothing
        interpretation = -1
        bit = -1
        GetMcImageType = Nothing

        ' A Nothing device falls back to GetDevice(-1). The result is Nothing if that also yields
        ' no device.
        If pCaptDev Is Nothing Then
            pCaptDev = GetDevice(-1)
        End If

        If pCaptDev Is Nothing Then _
            Return GetMcImageType

        ' Resume Next turns a failed attribute read into Nothing, which the check below converts
        ' into a Nothing result.
        On Error Resume Next
        attribs = pCaptDev.Attributes
        On Error GoTo 0
        If attribs Is Nothing Then _
            Return GetMcImageType

        If bAcq Then
            ':::::::::::::Acquisition:::::::::::
            On Error Resume Next
            bppItem = attribs.Item(mcCaptAttrIDs.mcCaptAttrBitsPerPixel)
            On Error GoTo 0
            If bppItem Is Nothing Then _
                Return GetMcImageType

            bit = bppItem.Value
            ' Negative depths are rejected, so the search below always starts at 0 or above.
            If bit <= -1 Then _
                Return GetMcImageType

            'Verify Item in range 
            bppItem.GetRangeExp(data2, data1, , list, fontdict, , eMcDataRangeFlags)

            bppItem = Nothing
            'Get value from list by passing an index 
            If IsArray(fontdict) Then
                On Error Resume Next
                ' When the range call returns a list, the attribute value is an index into that
                ' list, and bit becomes the listed depth. For example, value 1 with the list {8,
                ' 12, 16} gives bit = 12. Under Resume Next, an index outside the list leaves bit
                ' holding the raw index.
                bit = fontdict(bit)
                On Error GoTo 0
            End If

            If bit <= -1 Then _
                Return GetMcImageType

            'Validate PixelFormat
            On Error Resume Next
            bppItem = attribs.Item(mcCaptAttrIDs.mcCaptAttrInterpretation)
            On Error GoTo 0
            ' If the interpretation attribute is absent, this block is skipped and the search
            ' below runs with interpretation -1, componentType 0 and dataType at its default
            ' value.
            If Not bppItem Is Nothing Then
                interpretation = bppItem.Value
                bppItem = Nothing

                Select Case interpretation
                    Case mcInterpretation.mcInterpCFAbggr, mcInterpretation.mcInterpCFAgbrg, _
                         mcInterpretation.mcInterpCFAgrbg, mcInterpretation.mcInterpCFArggb
                        dataType = mcPixelDataType.mcPixelUnsigned
                        componentType = 3 ' MCOMPONENT_TYPE_CFA 0x00000003
                    Case mcInterpretation.mcInterpRGB565, mcInterpretation.mcInterpRGB555
                        dataType = mcPixelDataType.mcPixelUnsigned16
                        componentType = 2 ' MCOMPONENT_TYPE_RGB 0x00000002
                    Case mcInterpretation.mcInterpRGB, mcInterpretation.mcInterpBGR
                        dataType = mcPixelDataType.mcPixelUnsigned 'Check this out: mcPixelUnsigned also used for color, 3 bytes, 8 bits each
                        componentType = 1 ' MCOMPONENT_TYPE_Y 0x00000001
                    ' Monochrome output gives Nothing. Only the CFA, RGB565/555 and RGB/BGR
                    ' interpretations continue.
                    Case mcInterpretation.mcInterpMono
                        GetMcImageType = Nothing
                        Return GetMcImageType
                    Case Else
                        GetMcImageType = Nothing
                        Return GetMcImageType
                End Select
            End If

            attribs = Nothing
        Else
            ':::::::::::::PREVIEW:::::::::::
            On Error Resume Next
            bppItem = attribs.Item(mcCaptAttrIDs.mcCaptAttrBitsPerPixel)
            On Error GoTo 0
            If bppItem Is Nothing Then _
                Return GetMcImageType

            bit = bppItem.PvwValue
            If bit <= -1 Then _
                Return GetMcImageType

            'Verify Item in range 
            bppItem.GetPvwRangeExp(data2, data1, , list, fontdict, , eMcDataRangeFlags)

            bppItem = Nothing
            'Get value from list by passing an index 
            If IsArray(fontdict) Then
                On Error Resume Next
                bit = fontdict(bit)
                On Error GoTo 0
            End If

            If bit <= -1 Then _
                Return GetMcImageType

            'Validate PixelFormat
            On Error Resume Next
            bppItem = attribs.Item(mcCaptAttrIDs.mcCaptAttrInterpretation)
            On Error GoTo 0
            If Not bppItem Is Nothing Then
                interpretation = bppItem.Value
                bppItem = Nothing

                Select Case interpretation
                    Case mcInterpretation.mcInterpCFAbggr, mcInterpretation.mcInterpCFAgbrg, _
                         mcInterpretation.mcInterpCFAgrbg, mcInterpretation.mcInterpCFArggb
                        dataType = mcPixelDataType.mcPixelUnsigned
                        componentType = 3 ' MCOMPONENT_TYPE_CFA 0x00000003
                    Case mcInterpretation.mcInterpRGB565, mcInterpretation.mcInterpRGB555
                        dataType = mcPixelDataType.mcPixelUnsigned16
                        componentType = 2 ' MCOMPONENT_TYPE_RGB 0x00000002
                    Case mcInterpretation.mcInterpRGB, mcInterpretation.mcInterpBGR
                        dataType = mcPixelDataType.mcPixelUnsigned 'Check this out: mcPixelUnsigned also used for color, 3 bytes, 8 bits each
                        componentType = 1 ' MCOMPONENT_TYPE_Y 0x00000001
                    ' This is the same interpretation filter as the acquisition branch, applied
                    ' with preview bit depth.
                    Case mcInterpretation.mcInterpMono
                        'Won't allow for monochrome cameras, will accept only Bayer outputs
                        GetMcImageType = Nothing
                        Return GetMcImageType
                    Case Else
                        GetMcImageType = Nothing
                        Return GetMcImageType
                End Select
            End If
            attribs = Nothing
        End If

        '::::::::: Got valid bit depth and data type for device. Loop since there are multiple supported type combinations
        '       starting at larger sizes for best quality. 
        '::::::::: MANY CAMERAS ONLY WORK if bit depth is matched to data type (8 bit/8 bit, 16 bit / 16 bit)  
        GetMcImageType = New McImageTypeClass
        ' This tries the reported depth first and then steps upward one bit at a time, stopping at
        ' the first combination that McImageTypeClass accepts. For example, with a reported 10
        ' bits, if 10 and 11 are rejected and 12 is accepted, the result is a 12-bit type.
        Do While bit <= 129
            GetMcImageType.Initialize(mcOrganization.mcOrgPlanar, dataType, interpretation, bit, componentType)
            If GetMcImageType.IsValid Then Exit Do
            bit = bit + 1
        Loop
        ' Once the search reaches 129, the result is Nothing, even if the try at 129 was valid.
        If bit >= 129 Then
            GetMcImageType = Nothing
        End If

    End Function

#End Region

End Class
