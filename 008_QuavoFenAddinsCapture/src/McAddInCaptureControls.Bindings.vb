Option Explicit On
Option Strict On


Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Partial Public Class McAddInCaptureControls
    Inherits Object
    Implements IMcAddInCaptureControls

#Region "Bindings"
#Region "Get Bindings"


    Public ReadOnly Property GetDevice(ByVal CaptDevice As Object) As McCaptDevice
        Get
            ' Capture is initialised lazily on first use. If initialisation fails, callers get
            ' Nothing instead of an exception.
            If m_Capture Is Nothing Then
                Call InitializeCapture()
                If m_Capture Is Nothing Then Return Nothing
            End If

            Dim nDevice As Integer
            Dim IDSI As CaptureDeviceInfo = Nothing
            Dim Dev As McCaptDevice = Nothing

            If GetCaptDevice(CaptDevice, nDevice, IDSI, Dev) = False Then Return Nothing

            ' The device is looked up by the name and source of the info entry that GetCaptDevice
            ' found, not taken from its Dev output.
            Return FindCaptDevice(CType(m_DeviceInfoList(nDevice), CaptureDeviceInfo))
        End Get
    End Property
    Public ReadOnly Property CurrentDevicesInfo() As ArrayList
        Get
            ' The list is read again from the capture object, so a change of the EnableSimulation
            ' setting shows at once. A failed initialisation yields Nothing, so callers must handle
            ' that as well as an empty list.
            If m_Capture Is Nothing Then
                Call InitializeCapture()
                If m_Capture Is Nothing Then Return Nothing
            End If
            Return GetCurrentDeviceInfo()
        End Get
    End Property
    Public ReadOnly Property IsAcquiring(ByVal CaptDevice As Object) As Boolean Implements IMcAddInCaptureControls.IsAcquiring
        Get
            Dim sd As CaptureDeviceStatus
            Dim nDevice As Integer = 0
            Dim IDSI As CaptureDeviceInfo
            Dim Dev As McCaptDevice

            IDSI = Nothing
            Dev = Nothing
            If GetCaptDevice(CaptDevice, nDevice, IDSI, Dev) = False Then Return False
            ' Devices are matched by DevName and the first match wins. A device never entered
            ' in m_AcquiringCaptDevices reports False.
            For Each sd In m_AcquiringCaptDevices
                If FindCaptDevice(CType(m_DeviceInfoList(nDevice), CaptureDeviceInfo)).DevName = sd.CaptDevice.DevName Then
                    Return sd.bStatusFlag
                End If
            Next
            Return False
        End Get
    End Property
    Public ReadOnly Property IsSupported(ByVal CaptDevice As Object, ByVal AttrID As mcCaptAttrIDs) As Boolean Implements IMcAddInCaptureControls.IsSupported
        Get
            Dim nDevice As Integer = 0
            Dim Device As McCaptDevice
            Dim IDSI As CaptureDeviceInfo
            Dim Dev As McCaptDevice

            IDSI = Nothing
            Dev = Nothing
            If GetCaptDevice(CaptDevice, nDevice, IDSI, Dev) = False Then Return False
            Device = FindCaptDevice(CType(m_DeviceInfoList(nDevice), CaptureDeviceInfo))
            ' A closed device reports every attribute as unsupported, so callers cannot query
            ' support before opening it.
            If Device.IsOpen Then
                Return CBool(Device.IsSupported(AttrID))
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property GetPreviewView(ByVal CaptDevice As Object) As McView
        Get
            ' The device argument is ignored. There is one shared preview view, and it is
            ' Nothing until Preview has been given an McView.
            GetPreviewView = m_PreviewView
        End Get
    End Property
    ''' <summary>
    ''' *********************************************************************
    '''   GetPreviewOverlay() - Purpose: Gets, or creates if needed, the
    '''                                  preview region overlay.
    ''' *********************************************************************
    ''' </summary>
    ''' <param name="CaptDevice"></param>
    ''' <returns>McGraphOverlay</returns>
    ''' <remarks></remarks>
    Public Function GetPreviewOverlay(ByVal CaptDevice As Object) As McGraphOverlay Implements IMcAddInCaptureControls.GetPreviewOverlay
        ' Get the Engine.
        If m_PreviewView Is Nothing Then Return Nothing

        ' The overlay is created once and then cached in m_OvlPrevAOI. Later calls return the
        ' same overlay without checking the preview view again, so it stays bound to whichever
        ' view was current on the first successful call.
        If m_OvlPrevAOI Is Nothing Then
            Dim bMakeDummy As Boolean
            Dim McObj, NewMcObj As McObject
            Dim CaptureEng As McEngine
            Dim nIHDMcObj As IMcHasObject

            ' Preview View
            nIHDMcObj = CType(m_PreviewView.Display, IMcHasObject)
            CaptureEng = CType(nIHDMcObj.McEngineMcObject.Interface, McEngine)
            If CaptureEng Is Nothing Then Return Nothing

            ' Need to some image to display in preview in order for the overlay to work?
            Dim pvwImage As McImage
            pvwImage = m_PreviewView.ImageToDisplay
            ' The overlay needs an image to attach to. When the preview shows nothing yet, a
            ' 1x1 colour image named DummyImage is added to the capture engine and displayed
            ' instead.
            bMakeDummy = (pvwImage Is Nothing)
            If bMakeDummy Then pvwImage = CaptureEng.Images.Add("DummyImage", 1, 1, 1, mcImageQuickTypes.mcIQTColor, CType(cDateTimeTextSizeDefault, mcImageCreateFlags))
            If pvwImage Is Nothing Then Return Nothing

            ' The view is put in the secondary viewer group before the overlay is set to track
            ' that same group. The overlay then follows only the preview, not primary image
            ' windows.
            m_PreviewView.ViewerGroup = mcViewGroupEnum.mcSecondaryViewer
            If bMakeDummy Then
                m_PreviewView.Display.DisplayWhat = mcDisplayWhat.mcDispCapture
                m_PreviewView.SetImageToDisplay(pvwImage, mcndxSpecial.mcndxNewest)
            Else
                m_PreviewView.Display.DisplayWhat = mcDisplayWhat.mcDispCapture
            End If

            ' The overlay is looked up by the name PvwRegionOverlay on the displayed image. An
            ' existing one is reused, so repeated calls do not stack duplicate overlays on the
            ' same image.
            McObj = m_App.Engine.McObject(m_PreviewView.ImageToDisplay)
            NewMcObj = m_App.Engine.McObjects("PvwRegionOverlay", McObj)

            Dim NewOverlay As McGraphOverlay

            If (NewMcObj Is Nothing) Then
                ' Change name to PvwRegionOverlay
                NewOverlay = CType(CaptureEng.CreateOperator("McGraphOverlay", Type.Missing, "PvwRegionOverlay"), McGraphOverlay)
            Else
                NewOverlay = TryCast(NewMcObj.Value, McGraphOverlay)
            End If

            ' Existing views are cleared so that the overlay ends up attached to exactly one
            ' view, the preview.
            NewOverlay.Views.RemoveAll()
            ' Need to do this or else when you right click to get the context menu
            ' for the overlay, then the first item is checked, but not
            ' enabled.

            NewOverlay.Views.ViewerGroupsToTrack = mcViewGroupEnum.mcSecondaryViewer

            Call Err.Clear()
            NewOverlay.Views.Add(m_PreviewView)

            NewOverlay.Visible = True

            m_OvlPrevAOI = NewOverlay
        End If
        Return m_OvlPrevAOI
    End Function
    ''' <summary>
    ''' ****************************************************************
    '''   PreviewViewImage_Activate() - Purpose: When the preview image
    '''                                         is selected (activate)
    '''                                         then the preview region
    '''                                         rectangle is selected.
    ''' ****************************************************************
    ''' </summary>
    ''' <param name="Image"></param>
    ''' <remarks></remarks>
    Private Sub PreviewViewImage_Activate(ByVal Image As McImage)
        Dim meRect As McGraphObjRect
        Dim bSelect As Boolean

        ' Only activation of the image shown in the preview selects the region; other images
        ' are ignored.
        If Image Is m_PreviewView.ImageToDisplay Then
            ' Item 1 of the overlay is taken as the region rectangle. This handler relies on
            ' GetPreviewOverlay having already created m_OvlPrevAOI.
            meRect = CType(m_OvlPrevAOI.Item(1), McGraphObjRect)
            If meRect Is Nothing = False Then
                meRect.Selected = True
                bSelect = m_OvlPrevAOI.SelectTool("McGraphToolSelect", "", 0)
            End If
        End If
    End Sub
    Public Function Preview(ByVal CaptDevice As Object, ByVal bPreviewOn As Boolean, ByVal PreviewView As Object, ByVal ViewerType As mcCaptPreviewWinType) As Boolean Implements IMcAddInCaptureControls.Preview
        Dim bStarted As Boolean = False
        Dim nDevice As Integer = 0
        Dim vDevice As McCaptDevice
        Dim nPrevs As Integer
        Dim IDSI As CaptureDeviceInfo = Nothing
        Dim Dev As McCaptDevice = Nothing


        IDSI = Nothing
        Dev = Nothing
        If GetCaptDevice(CaptDevice, nDevice, IDSI, Dev) = False Then Return False
        vDevice = FindCaptDevice(CType(m_DeviceInfoList(nDevice), CaptureDeviceInfo))

        ' High-demand processing follows the requested state on every call, even when the
        ' device is already in that state or the device lookup later fails to start anything.
        m_App.Engines.HighDemandProcessingIsRunning = bPreviewOn

        If (m_Capture Is Nothing = False) And (vDevice Is Nothing = False) Then
            ' Preview is only stopped when it is on and only started when it is off, so a
            ' repeated call with the same bPreviewOn leaves the device alone.
            If (vDevice.IsPreviewOn) And (bPreviewOn = False) Then
                vDevice.EndPreview()
            ElseIf (vDevice.IsPreviewOn = False) And (bPreviewOn = True) Then
                If PreviewView Is Nothing = False Then
                    nPrevs = vDevice.SupportedPreviewModes()
                    ' m_PreviewView is only replaced when the target is an McView. Other
                    ' target objects still get a preview, but GetPreviewView and the overlay
                    ' keep using the previous view.
                    If TypeOf (PreviewView) Is McView Then
                        m_PreviewView = DirectCast(PreviewView, McView)
                    End If

                    vDevice.PreviewMode = mcCaptPreviewMode.mcCaptPreviewModeViewer
                    vDevice.BeginPreview(PreviewView, ViewerType)
                    ' The suspend mode is set after BeginPreview, so it applies to the preview
                    ' that was just started.
                    vDevice.SuspendPreview = mcCaptPvwSuspendCmd.mcCaptPvwSuspendStopForReselect
                    bStarted = True
                End If
            End If
        End If
        ' The timer and date/time overlay are refreshed whatever branch ran, including when
        ' nothing changed. With bPreviewOn True and no PreviewView, the timer still starts
        ' even though the function returns False.
        StartStopTimer(bPreviewOn)
        DateTimeRefreshOverlay(m_bDateTimeStamp)

        ' True only when this call started a new preview. Stopping, or asking for a preview
        ' that is already running, returns False.
        Return bStarted
    End Function
#End Region
#Region "Set Bindings"
#End Region

    ''' <summary>
    ''' Stream settings to setup Capture and Preview modes for:
    ''' SCalMarker - enables or disables use of SCal grid in snap images for manual measurements. Setting in
    '''              the Tools form's Options tab.
    ''' DateTimeStamp - Text of camera date and time is stamped onto snap images. So both the previewed and snap images
    '''                 will be time stamped with date/time selected in Stream Format dialog.
    ''' HiSpeedStream - Increases speed of streaming for Hamamatsu & SBIG camera.
    ''' DynamicAutoRangeOn - Setting turns dynamic auto ranging on or off.
    ''' DynamicAutoExpOn - Setting turns dynamic auto exposure being checked by user.
    ''' ResetCaptureRegion - Resets upper right corner of rectangular region to Max Image X & Y determined by which camera is
    '''                       selected. Also resets the lower right corner of the rectangular region.
    ''' PreviewNewWindow - Setting tells viewer whether or not to open preview image in a new window or reuse the
    '''                    existing window.
    ''' AutoNameSnaps - On acquired output image(snap) being created, automatically name the image. Setting specifies
    '''                 which format to use when auto naming. Image name is derived from date/time the snap image
    '''                 is created.
    ''' AcquireFile - Controls output image setting when pressing the Acquire image.
    ''' AcquireDB - Controls whether or not the image is store in SQL DB
    ''' DBPromptName - Whether or not to prompt the user for a name of the image that is stored in the SQL database.
    ''' OpenSettingsOnPreview - Determines whether to open camera settings for the selected device.
    ''' PromptFilename - Controls whether or not to display a dialog box that allows the user to select filename when
    '''                  creating multi-frame file.
    ''' DateTimeFontBold - Makes date and time font bold.
    ''' DateTimeFontItalic - Makes date and time stamp font italic.
    ''' DateTimeAutoTextSize - DateTime relative font size.
    ''' Movie - Determines whether or not to create a movie and store in the database.
    ''' </summary>
    ''' <param name="WhichOption">
    '''     SCalMarker - specifies enable or disable SCal marker
    '''     DateTimeStamp - determines whether or not to stamp date and time of camera on image
    '''                     which appears in both the preview and snap image
    '''     HiSpeedStream - flatthe high speed image is in the stream format the post snap OnFrameDisplay event is not fired
    '''     dynamicAutoRangeOn - sets the flag that is used to quick set the Ranging in the PostPreviewFrameAvail event and pre and post snap
    '''     DynamicAutoExpOn - sets the FitExpTimeBuffer flag used to automatically quick set the exposure when the Cam, Preview and SnapPicture button it clicked
    '''     ResetCaptureRegion - sets the flag to reset the rectangular region to make it full when a new device is selected
    '''     PreviewNewWindow - sets the flag to control if a new viewer window is opened or reused by the preview
    '''     AutoNameSnaps - sets the flag to control whether or not to automatically name a snap image when it is created
    '''     NumberSuffix - Controls which format to use when auto naming the snap image
    '''     AcquireFile - Controls whether or not the image created from a snap or stream contains information specifier.
    '''     AcquireDB - Controls whether or not the image is stored in the database.
    '''     DBPromptName - Whether or not to prompt the user for a name for the image created from the snap.
    '''     OpenSettingsOnPreview - Determines whether to open camera settings for the selected device.
    '''     PromptFilename - sets flag determining whether or not to prompt for a file name from the acquire button prior to streaming to a stream file.
    '''     DateTimeFontBold - sets flag to make stamped date and time overlay font bold point font.
    '''     DateTimeFontItalic - sets flag to make stamped date and time italic in the preivew image as well as on the snap images
    '''     DateTimeAutoTextSize - sets flag to make the DateTime stamp relative to the height of the previwed and snap images
    '''     Movie - set flag controlling whether or not to create and store in the database movie images.
    ''' </param>
    ''' <param name="bDefault"></param>
    ''' <returns> The value of the specified property</returns>
    ''' <remarks></remarks>
    Public Property CaptOption(ByVal WhichOption As String, Optional bDefault As Boolean = False) As Boolean Implements IMcAddInCaptureControls.CaptOption
        Get
            ' Option names must match these strings exactly. An unknown name falls out of the
            ' Select and the getter returns False.
            Select Case WhichOption
                Case "SCalMarker"
                    If bDefault = True Then Return m_bSCalMarkerDefault Else Return m_bSCalMarker
                Case "DateTimeStamp"
                    If bDefault = True Then Return m_bDateTimeStampDefault Else Return m_bDateTimeStamp
                Case "HiSpeedStream"
                    If bDefault = True Then Return m_bHiSpeedStreamDefault Else Return m_bHiSpeedStream
                Case "DynamicAutoRangeOn"
                    If bDefault = True Then Return m_bDynamicAutoRangeOnDefault Else Return m_bDynamicAutoRangeOn
                Case "DynamicAutoExpOn"
                    If bDefault = True Then Return m_bDynamicAutoExpOnDefault Else Return m_bDynamicAutoExpOn
                Case "ResetCaptureRegion"
                    If bDefault = True Then Return m_bResetCaptureRegionDefault Else Return m_bResetCaptureRegion
                Case "PreviewNewWindow"
                    If bDefault = True Then Return m_bPreviewNewWindowDefault Else Return m_bPreviewNewWindow
                Case "AutoNameSnaps"
                    If bDefault = True Then Return m_bAutoNameSnapsDefault Else Return m_bAutoNameSnaps
                Case "NumberSuffix"
                    If bDefault = True Then Return m_bNumberSuffixDefault Else Return m_bNumberSuffix
                Case "AcquireFile"
                    If bDefault = True Then Return m_bAcquireFileDefault Else Return m_bAcquireFile
                Case "AcquireDB"
                    If bDefault = True Then Return m_bAcquireDBDefault Else Return m_bAcquireDB
                Case "DBPromptName"
                    If bDefault = True Then Return m_bDBPromptNameDefault Else Return m_bDBPromptName
                Case "OpenSettingsOnPreview"
                    If bDefault = True Then Return m_bOpenSettingsOnPreviewDefault Else Return m_bOpenSettingsOnPreview
                Case "PromptFilename"
                    If bDefault = True Then Return m_bPromptFilenameDefault Else Return m_bPromptFilename
                Case "DateTimeFontBold"
                    If bDefault = True Then Return m_DateTimeFontBoldDefault Else Return m_DateTimeFontBold
                Case "DateTimeFontItalic"
                    If bDefault = True Then Return m_DateTimeFontItalicDefault Else Return m_DateTimeFontItalic
                Case "DateTimeAutoTextSize"
                    If bDefault = True Then Return m_bDateTimeAutoTextSizeDefault Else Return m_bDateTimeAutoTextSize
                Case "Movie"
                    If bDefault = True Then Return m_bMovieDefault Else Return m_bMovie
            End Select

        End Get
        Set(ByVal value As Boolean)

            ' An unknown option name is silently ignored by the setter.
            Select Case WhichOption
                Case "SCalMarker" 'specifies disable SCal marker
                    m_bSCalMarker = (DirectCast(value, Boolean))
                ' DateTimeStamp does not set a field directly here. It goes through
                ' RefreshDateTimeStamp, and the overlay is refreshed with the new value
                ' straight away.
                Case "DateTimeStamp" 'determines whether or not to stamp date and time of camera on image which appears in both the preview and snap image
                    Call RefreshDateTimeStamp(CBool(value))
                    Call DateTimeRefreshOverlay(CBool(value))
                Case "HiSpeedStream" 'flatthe high speed image is in the stream format the post snap OnFrameDisplay event is not fired
                    m_bHiSpeedStream = (DirectCast(value, Boolean))
                Case "DynamicAutoRangeOn" 'sets the flag that is used to quick set the Ranging in the PostPreviewFrameAvail event and pre and post snap
                    m_bDynamicAutoRangeOn = (DirectCast(value, Boolean))
                Case "DynamicAutoExpOn" 'sets the FitExpTimeBuffer flag used to automatically quick set the exposure when the Cam, Preview and SnapPicture button it clicked
                    m_bDynamicAutoExpOn = (DirectCast(value, Boolean))
                Case "ResetCaptureRegion" 'sets the flag to reset the rectangular region to make it full when a new device is selected
                    m_bResetCaptureRegion = (DirectCast(value, Boolean))
                Case "PreviewNewWindow" 'sets the flag to control if a new viewer window is opened or reused by the preview
                    m_bPreviewNewWindow = (DirectCast(value, Boolean))
                Case "AutoNameSnaps" 'sets the flag to control whether or not to automatically name a snap image when it is created
                    m_bAutoNameSnaps = (DirectCast(value, Boolean))
                Case "NumberSuffix" 'sets the flag to control which format to use when auto naming the snap image
                    m_bNumberSuffix = (DirectCast(value, Boolean))
                Case "AcquireFile"
                    m_bAcquireFile = (DirectCast(value, Boolean))
                Case "AcquireDB"
                    m_bAcquireDB = (DirectCast(value, Boolean))
                Case "DBPromptName"
                    m_bDBPromptName = (DirectCast(value, Boolean))
                Case "OpenSettingsOnPreview"
                    m_bOpenSettingsOnPreview = (DirectCast(value, Boolean))
                Case "PromptFilename" 'sets flag determining whether or not to prompt for a file name from the acquire button prior to streaming to a stream file.
                    m_bPromptFilename = (DirectCast(value, Boolean))
                ' The font options refresh the stamp appearance immediately, so an active
                ' stamp changes without restarting preview.
                Case "DateTimeFontBold" 'sets flag to make stamped date and time overlay font bold point font.
                    m_DateTimeFontBold = (DirectCast(value, Boolean))
                    Call DateTimeRefreshAppearance()
                Case "DateTimeFontItalic" 'sets flag to make stamped date and time italic in the preivew image as well as on the snap images
                    m_DateTimeFontItalic = (DirectCast(value, Boolean))
                    Call DateTimeRefreshAppearance()
                Case "DateTimeAutoTextSize" 'sets flag to make the DateTime stamp relative to the height of the previwed and snap images
                    m_bDateTimeAutoTextSize = (DirectCast(value, Boolean))
                    Call DateTimeRefreshAppearance()
                ' Movie is also applied through a refresh routine rather than a plain field
                ' assignment.
                Case "Movie" 'set flag controlling whether or not to create and store in the database movie images.
                    Call RefreshMovie(CBool(value))
            End Select

        End Set
    End Property

    Public Property Frames(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.Frames
        Get
            If bDefault = True Then Return m_NumStreamFramesDefault Else Return m_NumStreamFrames
        End Get
        Set(ByVal value As Integer)
            ' No range check is made, and MultiFrameAcquire is raised on every set, even when
            ' the count is unchanged.
            m_NumStreamFrames = value
            ' Need to tell tools that frames changed
            RaiseEvent MultiFrameAcquire(value)
        End Set
    End Property

    Public Property Timed(Optional bDefault As Boolean = False) As Date Implements IMcAddInCaptureControls.Timed
        Get
            ' The default is built from a time-only string, so only the time of day matters:
            ' 00:00:01 means one second.
            If bDefault = True Then Return Date.Parse("00:00:01") Else Return m_TimedStreamTime
        End Get
        Set(ByVal value As Date)
            m_TimedStreamTime = value
        End Set
    End Property

    Public Property SettingsPath(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.SettingsPath
        Get
            ' The default path comes from the application's settings path, not from the path
            ' last set here.
            If bDefault = True Then Return m_App.Path(mcPathType.mcSetPath) Else Return m_CurrentSettingsFilePath
        End Get
        Set(ByVal value As String)
            m_CurrentSettingsFilePath = value
        End Set
    End Property
    Public Property SettingsFileName(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.SettingsFileName
        Get
            If bDefault = True Then Return cCurrentSettingsFileNameDefault Else Return m_CurrentSettingsFileName
        End Get
        Set(ByVal value As String)
            m_CurrentSettingsFileName = value
        End Set
    End Property

    Public Property CustomBinValue(bPreview As Boolean, Optional bDefault As Boolean = False) As Integer() Implements IMcAddInCaptureControls.CustomBinValue
        Get
            If bDefault = True Then
                ' The default is a fresh two-element array with both entries equal. For
                ' example, a default of 2 gives {2, 2}.
                Dim binval(1) As Integer
                binval(0) = m_CustomBinValueDefault
                binval(1) = m_CustomBinValueDefault
                Return binval
            Else
                ' The stored array itself is returned, not a copy, so changes made by the
                ' caller reach the preview or acquire setting directly.
                If bPreview Then Return m_PvwCustomBinValue Else Return m_AcqCustomBinValue
            End If
        End Get
        Set(ByVal value As Integer())
            ' The array reference is stored as given, with no length or value check. Preview
            ' and acquire values are kept separately.
            If bPreview Then m_PvwCustomBinValue = value Else m_AcqCustomBinValue = value
        End Set
    End Property
    Public Property AcquirePreviewLock(ByVal WhichPanel As String) As Integer Implements IMcAddInCaptureControls.AcquirePreviewLock
        Get
            Select Case WhichPanel
                Case "CaptMainPanel"    'Exposure, Gain, Black Level, Camera Type Specific, Binning, Color Rate for SBIG
                    Return CInt(m_CaptMainLocked)
                Case "CaptEnhancePanel" 'Contrast/Brightness Region for Image, Ranging for Image
                    Return CInt(m_CaptEnhanceLocked)
                Case "CaptRegionPanel"  'Region
                    Return CInt(m_CaptRegionLocked)
            End Select
            ' An unknown panel name returns 0 because Nothing converts to 0 for Integer.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            ' The value is cast to CaptLockState without validation, and unknown panel names
            ' are ignored.
            Select Case WhichPanel
                Case "CaptMainPanel"    'Exposure, Gain, Black Level, Camera Type Specific, Binning, Color Rate for SBIG
                    m_CaptMainLocked = CType(value, CaptLockState)
                Case "CaptEnhancePanel" 'Contrast/Brightness Region for Image, Ranging for Image
                    m_CaptEnhanceLocked = CType(value, CaptLockState)
                Case "CaptRegionPanel"  'Region
                    m_CaptRegionLocked = CType(value, CaptLockState)
            End Select
        End Set
    End Property
    Public Property AutoNamePrefix(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.AutoNamePrefix
        Get
            ' The default prefix is a resource string, so it follows the resource language in
            ' use.
            If bDefault = True Then Return My.Resources.sCapture Else Return m_AutoNamePrefix
        End Get
        Set(ByVal value As String)
            m_AutoNamePrefix = value
        End Set
    End Property
    Public Property AutoNameFormat(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.AutoNameFormat
        Get
            If bDefault = True Then Return m_AutoNameFormatDefault Else Return m_AutoNameFormat
        End Get
        Set(ByVal value As String)
            m_AutoNameFormat = value
        End Set
    End Property

    Public Property StartAtSuffix(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.StartAtSuffix
        Get
            If bDefault = True Then Return m_StartAtSuffixDefault Else Return m_StartAtSuffix
        End Get
        Set(ByVal value As Integer)
            m_StartAtSuffix = value
        End Set
    End Property

    Public Property MinDigitsSuffix(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.MinDigitsSuffix
        Get
            If bDefault = True Then Return m_MinDigitsSuffixDefault Else Return m_MinDigitsSuffix
        End Get
        Set(ByVal value As Integer)
            m_MinDigitsSuffix = value
        End Set
    End Property

    Public Property FilePath(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.FilePath
        Get
            ' This is plain string concatenation, so the default has a separator before Images
            ' only if m_App.Path ends with one.
            If bDefault = True Then Return (m_App.Path + "Images\") Else Return m_FilePath
        End Get
        Set(ByVal value As String)
            m_FilePath = value
        End Set
    End Property

    Public Property FileFormat(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.FileFormat
        Get
            If bDefault = True Then Return m_FileFormatDefault Else Return m_FileFormat
        End Get
        Set(ByVal value As String)
            m_FileFormat = value
        End Set
    End Property

    Public Property FileCompression(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.FileCompression
        Get
            If bDefault = True Then Return m_FileCompressionDefault Else Return m_FileCompression
        End Get
        Set(ByVal value As Integer)
            m_FileCompression = value
        End Set
    End Property

    Public Property FileQuality(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.FileQuality
        Get
            If bDefault = True Then Return m_FileQualityDefault Else Return m_FileQuality
        End Get
        Set(ByVal value As Integer)
            m_FileQuality = value
        End Set
    End Property

    Public Property DBDestination(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.DBDestination
        Get
            If bDefault = True Then Return CInt(m_DBDestinationDefault) Else Return CInt(m_DBDestination)
        End Get
        Set(ByVal value As Integer)
            ' The Integer is cast to CaptDBDest without a range check.
            m_DBDestination = CType(value, CaptDBDest)
        End Set
    End Property

    Public Property DateTimeTextSize(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.DateTimeTextSize
        Get
            If bDefault = True Then Return m_DateTimeTextSizeDefault Else Return m_DateTimeTextSize
        End Get
        Set(ByVal value As Integer)
            ' Unlike the bold and italic options, setting the size does not call
            ' DateTimeRefreshAppearance here.
            m_DateTimeTextSize = value
        End Set
    End Property
    Public Property DateTimeTextColor(Optional bDefault As Boolean = False) As Integer Implements IMcAddInCaptureControls.DateTimeTextColor
        Get
            ' The default colour is pure green: RGB packs red + green*256 + blue*65536, so 0 +
            ' 255*256 + 0 = 65280.
            If bDefault = True Then Return RGB(0, 255, 0) Else Return m_DateTimeTextColor
        End Get
        Set(ByVal value As Integer)
            m_DateTimeTextColor = value
        End Set
    End Property
    Public Property DateTimeFontName(Optional bDefault As Boolean = False) As String Implements IMcAddInCaptureControls.DateTimeFontName
        Get
            If bDefault = True Then Return m_DateTimeFontNameDefault Else Return m_DateTimeFontName
        End Get
        Set(ByVal value As String)
            m_DateTimeFontName = value
        End Set
    End Property
    Public Property DateTimeAutoTextSize(Optional bDefault As Boolean = False) As Double Implements IMcAddInCaptureControls.DateTimeAutoTextSize
        Get
            If bDefault = True Then Return m_dDateTimeAutoTextSizeDefault Else Return m_dDateTimeAutoTextSize
        End Get
        Set(ByVal value As Double)
            m_dDateTimeAutoTextSize = value
        End Set
    End Property
    Public Property DateTimeTextPosition(Optional bDefault As Boolean = False) As CaptDateTimeStampPos Implements IMcAddInCaptureControls.DateTimeTextPosition
        Get
            If bDefault = True Then Return m_DateTimeTextPositionDefault Else Return m_DateTimeTextPosition
        End Get
        Set(ByVal value As CaptDateTimeStampPos)
            m_DateTimeTextPosition = value
        End Set
    End Property

#End Region 'Bindings
End Class
