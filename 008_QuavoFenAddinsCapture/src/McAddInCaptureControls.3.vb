' Loads and saves the capture add-in's options, and resets a device's capture region.
' ResetCaptureRegion runs in two passes, preview first and then acquisition: it reads the region
' range and writes a four-element rectangle back. AppSettings uses two stores. One is an
' add-in-wide "Startup" section for defaults and the settings file name and path. The other is the
' active device's own settings. When loading, it reads the defaults first, uses them as fallbacks
' for device values, syncs the related commands, and then refreshes the panel. When storing, the
' m_bSavingSettings flag is raised so that nested calls do nothing.
Imports QuavoFen.IQL.Capture.Interop
Imports QuavoFen.IQL.ObjectManager

Imports System.Windows.Forms
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Display.Viewers
Imports QuavoFen.Addins.SCalibration

Imports QuavoFen.Controls.Common.Vb.PropertyItems

Partial Public Class McAddInCaptureControls
    Implements IMcAddInCaptureControls, IRibbonExtensibility, Extensibility.IDTExtensibility2

#Region "Private methods"
    ''' <summary>
    ''' Sets both the preview and the acquisition value of the region attribute from that
    ''' attribute's own range. A device that does not support the region attribute is left
    ''' unchanged.
    ''' </summary>
    Private Sub ResetCaptureRegion(ByVal device As McCaptDevice)
        ' These outputs are declared As Object so the range calls can hand back arrays through
        ' them. Indexing them, as in MinX(0), is then late-bound.
        Dim MinX As Object = Nothing
        Dim MinY As Object = Nothing
        Dim MaxX As Object = Nothing
        Dim MaxY As Object = Nothing
        Dim InitX As Object = Nothing
        Dim InitY As Object = Nothing
        Dim nMaxExp As Integer = 0
        If device.Attributes.IsSupported(mcCaptAttrIDs.cattidRegion) Then
            ' Fills the shared locals with the preview range. Only index 0 and 1 of MinX and index
            ' 2 and 3 of MaxY are used below.
            device.Attributes(mcCaptAttrIDs.cattidRegion).GetPvwRangeExp(MinX, MinY, MaxX, MaxY, InitX, InitY, nMaxExp)
            ' The four-element region is built from MinX(0), MinX(1), MaxY(2) and MaxY(3), in that
            ' order.
            device.Attributes(mcCaptAttrIDs.cattidRegion).PvwValue = New Integer() {MinX(0), MinX(1), MaxY(2), MaxY(3)}
            ' Reuses and overwrites the same locals with the acquisition range. The preview value
            ' must therefore be written before this call.
            device.Attributes(mcCaptAttrIDs.cattidRegion).GetRangeExp(MinX, MinY, MaxX, MaxY, InitX, InitY, nMaxExp)
            device.Attributes(mcCaptAttrIDs.cattidRegion).Value = New Integer() {MinX(0), MinX(1), MaxY(2), MaxY(3)}
        End If
    End Sub


#End Region

#Region "Public methods"


    ''' <summary>
    ''' bStore False reads every option from the stores into the fields and updates the UI. bStore
    ''' True writes the current fields back.
    ''' </summary>
    Public Sub AppSettings(ByVal bStore As Boolean) Implements IMcAddInCaptureControls.AppSettings
        ' m_bSavingSettings is True only while the store branch runs. A call made during a store
        ' returns here without reading or writing anything.
        If m_bSavingSettings Then
            Exit Sub
        End If

        Dim aSet As McCaptSettings = Nothing
        ' Add-in-wide section keyed by the class name and "Startup". Unlike the device settings,
        ' it does not depend on which device is active.
        Dim ctrlSets As McSettings = m_App.Settings("QuavoFen.Addins.Capture.McAddInCaptureControls", "Startup")
        If m_Capture IsNot Nothing AndAlso m_Capture.ActiveDevice IsNot Nothing Then
            aSet = m_Capture.ActiveDevice.Settings
        End If
        ' With no capture object or no active device, nothing is loaded or saved, not even the
        ' add-in-wide defaults in ctrlSets.
        If aSet Is Nothing Then
            Exit Sub
        End If
        If Not bStore Then
            'Default values
            m_SelectedDateTimeFormatDefault = ctrlSets.Get("SelectedDateTimeFormatDefault", m_SelectedDateTimeFormatDefault)
            m_NumStreamFramesDefault = ctrlSets.Get("NumStreamFramesDefault", m_NumStreamFramesDefault)
            m_CustomBinValueDefault = ctrlSets.Get("CustomBinValueDefault", m_CustomBinValueDefault)
            m_AutoNameFormatDefault = ctrlSets.Get("AutoNameFormatDefault", m_AutoNameFormatDefault)
            m_StartAtSuffixDefault = ctrlSets.Get("StartAtSuffixDefault", m_StartAtSuffixDefault)
            m_MinDigitsSuffixDefault = ctrlSets.Get("MinDigitsSuffixDefault", m_MinDigitsSuffixDefault)
            m_FileFormatDefault = ctrlSets.Get("FileFormatDefault", m_FileFormatDefault)
            m_FileCompressionDefault = ctrlSets.Get("FileCompressionDefault", m_FileCompressionDefault)
            m_FileQualityDefault = ctrlSets.Get("FileQualityDefault", m_FileQualityDefault)
            m_DBDestinationDefault = ctrlSets.Get("DBDestinationDefault", m_DBDestinationDefault)
            m_DateTimeTextSizeDefault = ctrlSets.Get("DateTimeTextSizeDefault", m_DateTimeTextSizeDefault)
            m_DateTimeFontNameDefault = ctrlSets.Get("DateTimeFontNameDefault", m_DateTimeFontNameDefault)
            m_dDateTimeAutoTextSizeDefault = ctrlSets.Get("dDateTimeAutoTextSizeDefault", m_dDateTimeAutoTextSizeDefault)
            m_DateTimeTextPositionDefault = ctrlSets.Get("DateTimeTextPositionDefault", m_DateTimeTextPositionDefault)
            m_bSCalMarkerDefault = ctrlSets.Get("bSCalMarkerDefault", m_bSCalMarkerDefault)
            m_bDateTimeStampDefault = ctrlSets.Get("bDateTimeStampDefault", m_bDateTimeStampDefault)
            m_bHiSpeedStreamDefault = ctrlSets.Get("bHiSpeedStreamDefault", m_bHiSpeedStreamDefault)
            m_bDynamicAutoRangeOnDefault = ctrlSets.Get("bDynamicAutoRangeOnDefault", m_bDynamicAutoRangeOnDefault)
            m_bDynamicAutoExpOnDefault = ctrlSets.Get("bDynamicAutoExpOnDefault", m_bDynamicAutoExpOnDefault)
            m_bAutoNameSnapsDefault = ctrlSets.Get("bAutoNameSnapsDefault", m_bAutoNameSnapsDefault)
            m_bNumberSuffixDefault = ctrlSets.Get("bNumberSuffixDefault", m_bNumberSuffixDefault)
            m_bAcquireFileDefault = ctrlSets.Get("bAcquireFileDefault", m_bAcquireFileDefault)
            m_bAcquireDBDefault = ctrlSets.Get("bAcquireDBDefault", m_bAcquireDBDefault)
            m_bDBPromptNameDefault = ctrlSets.Get("bDBPromptNameDefault", m_bDBPromptNameDefault)
            m_bPromptFilenameDefault = ctrlSets.Get("bPromptFilenameDefault", m_bPromptFilenameDefault)
            m_DateTimeFontBoldDefault = ctrlSets.Get("DateTimeFontBoldDefault", m_DateTimeFontBoldDefault)
            m_DateTimeFontItalicDefault = ctrlSets.Get("DateTimeFontItalicDefault", m_DateTimeFontItalicDefault)
            m_bDateTimeAutoTextSizeDefault = ctrlSets.Get("bDateTimeAutoTextSizeDefault", m_bDateTimeAutoTextSizeDefault)
            m_bMovieDefault = ctrlSets.Get("bMovieDefault", m_bMovieDefault)
            m_bResetCaptureRegionDefault = ctrlSets.Get("ResetCaptureRegionDefault", m_bResetCaptureRegionDefault)
            m_bPreviewNewWindowDefault = ctrlSets.Get("PreviewNewWindowDefault", m_bPreviewNewWindowDefault)
            m_bOpenSettingsOnPreviewDefault = ctrlSets.Get("OpenSettingsOnPreviewDefault", m_bOpenSettingsOnPreviewDefault)
            m_DBStorageModeDefault = ctrlSets.Get("DBStorageModeDefault", m_DBStorageModeDefault)
            'Settings
            Dim bDTStamp As Boolean
            Dim bMovie As Boolean
            ' Only some device keys fall back to the defaults just loaded. From AcqCustomBinValue
            ' onward, each key falls back to its own current field instead. So
            ' m_CustomBinValueDefault, for example, does not feed m_AcqCustomBinValue here.
            m_SelectedDateTimeFormat = aSet.Get("DateTimeStampSelection", m_SelectedDateTimeFormatDefault)
            m_NumStreamFrames = aSet.Get("NumStreamFrames", m_NumStreamFramesDefault)
            m_bHiSpeedStream = aSet.Get("HiSpeedStream", m_bHiSpeedStreamDefault)
            ' A stored frame count below 1 turns high-speed streaming off. For example, 0 frames
            ' with HiSpeedStream True gives m_bHiSpeedStream = False.
            If m_NumStreamFrames < 1 Then
                m_bHiSpeedStream = False
            End If
            m_TimedStreamTime = Date.FromOADate(aSet.Get("TimedStreamTime", DateTime.Parse("00:00:01").ToOADate))
            m_bSCalMarker = aSet.Get("SCalMarker", m_bSCalMarkerDefault)
            ' Keeps the CameraScaleBar command's check state in line with the loaded marker flag.
            ' It is assigned only when the two differ.
            If m_App.Commands("CameraScaleBar").Checked <> m_bSCalMarker Then
                m_App.Commands("CameraScaleBar").Checked = m_bSCalMarker
            End If

            m_bDynamicAutoRangeOn = aSet.Get("DynamicAutoRangeOn", m_bDynamicAutoRangeOnDefault)
            m_bDynamicAutoExpOn = aSet.Get("DynamicAutoExpOn", m_bDynamicAutoExpOnDefault)
            m_AcqCustomBinValue = aSet.Get("AcqCustomBinValue", m_AcqCustomBinValue)
            m_PvwCustomBinValue = aSet.Get("PvwCustomBinValue", m_PvwCustomBinValue)
            m_CaptMainLocked = aSet.Get("CaptMainLocked", m_CaptMainLocked)
            m_CaptEnhanceLocked = aSet.Get("CaptEnhanceLocked", m_CaptEnhanceLocked)
            m_CaptRegionLocked = aSet.Get("CaptRegionLocked", m_CaptRegionLocked)
            m_bAutoNameSnaps = aSet.Get("AutoNameSnaps", m_bAutoNameSnaps)
            m_bNumberSuffix = aSet.Get("NumberSuffix", m_bNumberSuffix)
            m_AutoNamePrefix = aSet.Get("AutoNamePrefix", m_AutoNamePrefix)
            m_AutoNameFormat = aSet.Get("AutoNameFormat", m_AutoNameFormat)
            m_StartAtSuffix = aSet.Get("StartAtSuffix", m_StartAtSuffix)
            m_MinDigitsSuffix = aSet.Get("MinDigitsSuffix", m_MinDigitsSuffix)
            m_bAcquireFile = aSet.Get("AcquireFile", m_bAcquireFile)
            m_FilePath = aSet.Get("FilePath", m_FilePath)
            m_FileFormat = aSet.Get("FileFormat", m_FileFormat)
            m_FileCompression = aSet.Get("FileCompression", m_FileCompression)
            m_FileQuality = aSet.Get("FileQuality", m_FileQuality)
            m_bAcquireDB = aSet.Get("AcquireDB", m_bAcquireDB)
            m_DBDestination = aSet.Get("DBDestination", m_DBDestination)
            m_bDBPromptName = aSet.Get("DBPromptName", m_bDBPromptName)
            m_bPromptFilename = aSet.Get("PromptFilename", m_bPromptFilename)
            m_DateTimeTextSize = aSet.Get("DateTimeTextSize", m_DateTimeTextSize)
            m_DateTimeFontBold = aSet.Get("DateTimeFontBold", m_DateTimeFontBold)
            m_DateTimeFontItalic = aSet.Get("DateTimeFontItalic", m_DateTimeFontItalic)
            m_bDateTimeAutoTextSize = aSet.Get("bDateTimeAutoTextSize", m_bDateTimeAutoTextSize)
            m_DateTimeTextColor = aSet.Get("DateTimeTextColor", m_DateTimeTextColor)
            m_DateTimeFontName = aSet.Get("DateTimeFontName", m_DateTimeFontName)
            m_dDateTimeAutoTextSize = aSet.Get("dDateTimeAutoTextSize", m_dDateTimeAutoTextSize)
            m_DateTimeTextPosition = aSet.Get("DateTimeTextPosition", m_DateTimeTextPosition)
            ' m_bDateTimeStamp is not assigned directly. When the stored value differs from the
            ' current field, the CameraDateTimeStamp command is run once, so the state change goes
            ' through that command. A missing command is skipped.
            bDTStamp = aSet.Get("DateTimeStamp", m_bDateTimeStamp)
            If m_bDateTimeStamp <> bDTStamp Then
                Dim ctrlDTStamp As QuavoFen.IQL.Application.McCommand = (CType(m_App, QuavoFen.IQL.Application.McApplication)).Commands("CameraDateTimeStamp")
                If ctrlDTStamp IsNot Nothing Then
                    ctrlDTStamp.Execute()
                End If
            End If

            ' Same pattern as the date-time stamp: the CameraMovie command is run once only when
            ' the stored Movie flag differs from m_bMovie.
            bMovie = aSet.Get("Movie", m_bMovie)
            If m_bMovie <> bMovie Then
                Dim ctrlMovie As QuavoFen.IQL.Application.McCommand = (CType(m_App, QuavoFen.IQL.Application.McApplication)).Commands("CameraMovie")
                If ctrlMovie IsNot Nothing Then
                    ctrlMovie.Execute()
                End If
            End If

            'Current Setting File name//path
            m_CurrentSettingsFileName = ctrlSets.Get("SettingsFileName", m_CurrentSettingsFileName)
            ' The settings file name and path come from the add-in-wide section, not the device
            ' settings. They therefore stay the same when the active device changes.
            m_CurrentSettingsFilePath = ctrlSets.Get("SettingsFilePath", m_CurrentSettingsFilePath)
            ' These four options are read from ctrlSets and fall back to the defaults loaded
            ' above. The store branch does not write them back.
            m_bResetCaptureRegion = ctrlSets.Get("ResetCaptureRegion", m_bResetCaptureRegionDefault)
            m_bPreviewNewWindow = ctrlSets.Get("PreviewNewWindow", m_bPreviewNewWindowDefault)
            m_bOpenSettingsOnPreview = ctrlSets.Get("OpenSettingsOnPreview", m_bOpenSettingsOnPreviewDefault)
            m_DBStorageMode = ctrlSets.Get("DBStorageMode", m_DBStorageModeDefault)

            ' Called only after every field has been loaded, so the panel shows the full set of
            ' new values at once.
            RefreshCapturePanel()
        Else
            ' Raised before any write, so the guard at the top turns calls made during the writes
            ' into no-ops.
            m_bSavingSettings = True
            'Settings
            aSet.Set("DateTimeStamp", m_bDateTimeStamp)
            ' Keys match those read in the load branch, so a store followed by a load brings back
            ' the same device values. The *Default fields are not written here.
            aSet.Set("DateTimeStampSelection", m_SelectedDateTimeFormat)
            aSet.Set("NumStreamFrames", m_NumStreamFrames)
            aSet.Set("HiSpeedStream", m_bHiSpeedStream)
            ' Converted to an OLE Automation double to match the Date.FromOADate read in the load
            ' branch.
            aSet.Set("TimedStreamTime", m_TimedStreamTime.ToOADate)
            aSet.Set("SCalMarker", m_bSCalMarker)
            aSet.Set("DynamicAutoRangeOn", m_bDynamicAutoRangeOn)
            aSet.Set("DynamicAutoExpOn", m_bDynamicAutoExpOn)
            aSet.Set("AcqCustomBinValue", m_AcqCustomBinValue)
            aSet.Set("PvwCustomBinValue", m_PvwCustomBinValue)
            aSet.Set("CaptMainLocked", m_CaptMainLocked)
            aSet.Set("CaptEnhanceLocked", m_CaptEnhanceLocked)
            aSet.Set("CaptRegionLocked", m_CaptRegionLocked)
            aSet.Set("AutoNameSnaps", m_bAutoNameSnaps)
            aSet.Set("NumberSuffix", m_bNumberSuffix)
            aSet.Set("AutoNamePrefix", m_AutoNamePrefix)
            aSet.Set("AutoNameFormat", m_AutoNameFormat)
            aSet.Set("StartAtSuffix", m_StartAtSuffix)
            aSet.Set("MinDigitsSuffix", m_MinDigitsSuffix)
            aSet.Set("AcquireFile", m_bAcquireFile)
            aSet.Set("FilePath", m_FilePath)
            aSet.Set("FileFormat", m_FileFormat)
            aSet.Set("FileCompression", m_FileCompression)
            aSet.Set("FileQuality", m_FileQuality)
            aSet.Set("AcquireDB", m_bAcquireDB)
            aSet.Set("DBDestination", m_DBDestination)
            aSet.Set("DBPromptName", m_bDBPromptName)
            aSet.Set("PromptFilename", m_bPromptFilename)
            aSet.Set("DateTimeTextSize", m_DateTimeTextSize)
            aSet.Set("DateTimeFontBold", m_DateTimeFontBold)
            aSet.Set("DateTimeFontItalic", m_DateTimeFontItalic)
            aSet.Set("bDateTimeAutoTextSize", m_bDateTimeAutoTextSize)
            aSet.Set("DateTimeTextColor", m_DateTimeTextColor)
            aSet.Set("DateTimeFontName", m_DateTimeFontName)
            aSet.Set("dDateTimeAutoTextSize", m_dDateTimeAutoTextSize)
            aSet.Set("DateTimeTextPosition", m_DateTimeTextPosition)
            aSet.Set("Movie", m_bMovie)

            'Current Setting File name//path
            ctrlSets.Set("SettingsFileName", m_CurrentSettingsFileName)
            ' Name and path go to the add-in-wide section, mirroring where the load branch reads
            ' them.
            ctrlSets.Set("SettingsFilePath", m_CurrentSettingsFilePath)
            ' UseFirstSettingsFile is written here but not read anywhere in this method.
            ctrlSets.Set("UseFirstSettingsFile", m_bUseFirstSettingsFile)

            ' Clears the guard so later calls to AppSettings run normally again.
            m_bSavingSettings = False
        End If
    End Sub

#End Region

End Class
