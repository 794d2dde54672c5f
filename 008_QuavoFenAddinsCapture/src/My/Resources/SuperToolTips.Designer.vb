Namespace My.Resources
    
	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
	Friend Class SuperToolTips
		
		Private Shared resourceMan As Global.System.Resources.ResourceManager
		
		Private Shared resourceCulture As Global.System.Globalization.CultureInfo
		
		<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
		Friend Sub New()
			MyBase.New
		End Sub 
		
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
			Get
				If Object.ReferenceEquals(resourceMan, Nothing) Then
					Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Addins.Capture.SuperToolTips", GetType(SuperToolTips).Assembly)
					resourceMan = temp
				End If
				Return resourceMan
			End Get
		End Property
		
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
			Get
				Return resourceCulture
			End Get
			Set
				resourceCulture = value
			End Set
		End Property
		
		Friend Shared ReadOnly Property sAcquireColorCorrectionInfo() As String
			Get
				Return ResourceManager.GetString("sAcquireColorCorrectionInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAdjustExposureBinning() As String
			Get
				Return ResourceManager.GetString("sAdjustExposureBinning", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAdjustExposureBinningInfo() As String
			Get
				Return ResourceManager.GetString("sAdjustExposureBinningInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoExposure() As String
			Get
				Return ResourceManager.GetString("sAutoExposure", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoExposureInfo() As String
			Get
				Return ResourceManager.GetString("sAutoExposureInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoName() As String
			Get
				Return ResourceManager.GetString("sAutoName", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameFormat() As String
			Get
				Return ResourceManager.GetString("sAutoNameFormat", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameFormatInfo() As String
			Get
				Return ResourceManager.GetString("sAutoNameFormatInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameInfo() As String
			Get
				Return ResourceManager.GetString("sAutoNameInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameMinDigits() As String
			Get
				Return ResourceManager.GetString("sAutoNameMinDigits", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameMinDigitsInfo() As String
			Get
				Return ResourceManager.GetString("sAutoNameMinDigitsInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameNumberSuffix() As String
			Get
				Return ResourceManager.GetString("sAutoNameNumberSuffix", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameNumberSuffixInfo() As String
			Get
				Return ResourceManager.GetString("sAutoNameNumberSuffixInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNamePrefix() As String
			Get
				Return ResourceManager.GetString("sAutoNamePrefix", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNamePrefixInfo() As String
			Get
				Return ResourceManager.GetString("sAutoNamePrefixInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameStartAt() As String
			Get
				Return ResourceManager.GetString("sAutoNameStartAt", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoNameStartAtInfo() As String
			Get
				Return ResourceManager.GetString("sAutoNameStartAtInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoWhiteBalance() As String
			Get
				Return ResourceManager.GetString("sAutoWhiteBalance", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAutoWhiteBalanceInfo() As String
			Get
				Return ResourceManager.GetString("sAutoWhiteBalanceInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAvailableFormats() As String
			Get
				Return ResourceManager.GetString("sAvailableFormats", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sAvailableFormatsInfo() As String
			Get
				Return ResourceManager.GetString("sAvailableFormatsInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBayerModeInfo() As String
			Get
				Return ResourceManager.GetString("sBayerModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBias() As String
			Get
				Return ResourceManager.GetString("sBias", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBiasInfo() As String
			Get
				Return ResourceManager.GetString("sBiasInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBinning() As String
			Get
				Return ResourceManager.GetString("sBinning", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBinningInfo() As String
			Get
				Return ResourceManager.GetString("sBinningInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBitDepth() As String
			Get
				Return ResourceManager.GetString("sBitDepth", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBitDepthInfo() As String
			Get
				Return ResourceManager.GetString("sBitDepthInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBlackClip() As String
			Get
				Return ResourceManager.GetString("sBlackClip", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBlackClipInfo() As String
			Get
				Return ResourceManager.GetString("sBlackClipInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBlackLock() As String
			Get
				Return ResourceManager.GetString("sBlackLock", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBlackLockInfo() As String
			Get
				Return ResourceManager.GetString("sBlackLockInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBlackoutInfo() As String
			Get
				Return ResourceManager.GetString("sBlackoutInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBright() As String
			Get
				Return ResourceManager.GetString("sBright", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sBrightInfo() As String
			Get
				Return ResourceManager.GetString("sBrightInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sClearCyclesInfo() As String
			Get
				Return ResourceManager.GetString("sClearCyclesInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sClearModeInfo() As String
			Get
				Return ResourceManager.GetString("sClearModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sColorFilterInfo() As String
			Get
				Return ResourceManager.GetString("sColorFilterInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sColorWheelInfo() As String
			Get
				Return ResourceManager.GetString("sColorWheelInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sContrast() As String
			Get
				Return ResourceManager.GetString("sContrast", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sContrastInfo() As String
			Get
				Return ResourceManager.GetString("sContrastInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sCoolingInfo() As String
			Get
				Return ResourceManager.GetString("sCoolingInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampBold() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampBold", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampBoldInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampBoldInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampColor() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampColor", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampColorInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampColorInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampFont() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampFont", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampFontInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampFontInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampFontSize() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampFontSize", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampFontSizeInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampFontSizeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampFontSizeUnits() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampFontSizeUnits", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampFontSizeUnitsInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampFontSizeUnitsInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampItalic() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampItalic", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampItalicInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampItalicInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionBL() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionBL", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionBLInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionBLInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionBR() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionBR", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionBRInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionBRInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionTL() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionTL", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionTLInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionTLInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionTR() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionTR", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDateTimeStampPositionTRInfo() As String
			Get
				Return ResourceManager.GetString("sDateTimeStampPositionTRInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDespeckle() As String
			Get
				Return ResourceManager.GetString("sDespeckle", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sDespeckleInfo() As String
			Get
				Return ResourceManager.GetString("sDespeckleInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sElectrons() As String
			Get
				Return ResourceManager.GetString("sElectrons", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sElectronsInfo() As String
			Get
				Return ResourceManager.GetString("sElectronsInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEMGain() As String
			Get
				Return ResourceManager.GetString("sEMGain", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEMGainInfo() As String
			Get
				Return ResourceManager.GetString("sEMGainInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEnableDateTime() As String
			Get
				Return ResourceManager.GetString("sEnableDateTime", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEnableDateTimeInfo() As String
			Get
				Return ResourceManager.GetString("sEnableDateTimeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEnableMovieAcquire() As String
			Get
				Return ResourceManager.GetString("sEnableMovieAcquire", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEnableMovieAcquireInfo() As String
			Get
				Return ResourceManager.GetString("sEnableMovieAcquireInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEnableTrigger() As String
			Get
				Return ResourceManager.GetString("sEnableTrigger", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sEnableTriggerInfo() As String
			Get
				Return ResourceManager.GetString("sEnableTriggerInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sExposureTime() As String
			Get
				Return ResourceManager.GetString("sExposureTime", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sExposureTimeInfo() As String
			Get
				Return ResourceManager.GetString("sExposureTimeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sExposureTimeUnits() As String
			Get
				Return ResourceManager.GetString("sExposureTimeUnits", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sExposureTimeUnitsInfo() As String
			Get
				Return ResourceManager.GetString("sExposureTimeUnitsInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFanControlInfo() As String
			Get
				Return ResourceManager.GetString("sFanControlInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFastestPossible() As String
			Get
				Return ResourceManager.GetString("sFastestPossible", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFastestPossibleInfo() As String
			Get
				Return ResourceManager.GetString("sFastestPossibleInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFilterExposureInfo() As String
			Get
				Return ResourceManager.GetString("sFilterExposureInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFilterExposureModeInfo() As String
			Get
				Return ResourceManager.GetString("sFilterExposureModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFlipHorizontalInfo() As String
			Get
				Return ResourceManager.GetString("sFlipHorizontalInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sFlipVerticalInfo() As String
			Get
				Return ResourceManager.GetString("sFlipVerticalInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sGain() As String
			Get
				Return ResourceManager.GetString("sGain", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sGainInfo() As String
			Get
				Return ResourceManager.GetString("sGainInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sGamma() As String
			Get
				Return ResourceManager.GetString("sGamma", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sGammaInfo() As String
			Get
				Return ResourceManager.GetString("sGammaInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sHighSensitivityModeInfo() As String
			Get
				Return ResourceManager.GetString("sHighSensitivityModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sHue() As String
			Get
				Return ResourceManager.GetString("sHue", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sHueInfo() As String
			Get
				Return ResourceManager.GetString("sHueInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sImageFilePath() As String
			Get
				Return ResourceManager.GetString("sImageFilePath", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sImageFilePathInfo() As String
			Get
				Return ResourceManager.GetString("sImageFilePathInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sIntensifierGainInfo() As String
			Get
				Return ResourceManager.GetString("sIntensifierGainInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sLevel() As String
			Get
				Return ResourceManager.GetString("sLevel", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sLevelInfo() As String
			Get
				Return ResourceManager.GetString("sLevelInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sLivePreviewInfo() As String
			Get
				Return ResourceManager.GetString("sLivePreviewInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sLocked() As String
			Get
				Return ResourceManager.GetString("sLocked", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sLockedInfo() As String
			Get
				Return ResourceManager.GetString("sLockedInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sNumFrames() As String
			Get
				Return ResourceManager.GetString("sNumFrames", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sNumFramesInfo() As String
			Get
				Return ResourceManager.GetString("sNumFramesInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sOffset() As String
			Get
				Return ResourceManager.GetString("sOffset", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sOffsetInfo() As String
			Get
				Return ResourceManager.GetString("sOffsetInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sParallelClockingInfo() As String
			Get
				Return ResourceManager.GetString("sParallelClockingInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sPreviewBayerModeInfo() As String
			Get
				Return ResourceManager.GetString("sPreviewBayerModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sPreviewColorCorrectionInfo() As String
			Get
				Return ResourceManager.GetString("sPreviewColorCorrectionInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sPromptFilename() As String
			Get
				Return ResourceManager.GetString("sPromptFilename", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sPromptFilenameInfo() As String
			Get
				Return ResourceManager.GetString("sPromptFilenameInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sQuantView() As String
			Get
				Return ResourceManager.GetString("sQuantView", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sQuantViewInfo() As String
			Get
				Return ResourceManager.GetString("sQuantViewInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sReadoutPortInfo() As String
			Get
				Return ResourceManager.GetString("sReadoutPortInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sReadoutSpeedInfo() As String
			Get
				Return ResourceManager.GetString("sReadoutSpeedInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sResetDefault() As String
			Get
				Return ResourceManager.GetString("sResetDefault", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sResetDefaultInfo() As String
			Get
				Return ResourceManager.GetString("sResetDefaultInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sResetEvolve() As String
			Get
				Return ResourceManager.GetString("sResetEvolve", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sResetEvolveInfo() As String
			Get
				Return ResourceManager.GetString("sResetEvolveInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sResolution() As String
			Get
				Return ResourceManager.GetString("sResolution", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sResolutionInfo() As String
			Get
				Return ResourceManager.GetString("sResolutionInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sRingFunction() As String
			Get
				Return ResourceManager.GetString("sRingFunction", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sRingFunctionInfo() As String
			Get
				Return ResourceManager.GetString("sRingFunctionInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sROICoordinates() As String
			Get
				Return ResourceManager.GetString("sROICoordinates", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sROICoordinatesInfo() As String
			Get
				Return ResourceManager.GetString("sROICoordinatesInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaturation() As String
			Get
				Return ResourceManager.GetString("sSaturation", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaturationInfo() As String
			Get
				Return ResourceManager.GetString("sSaturationInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToDB() As String
			Get
				Return ResourceManager.GetString("sSaveToDB", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToDBDest() As String
			Get
				Return ResourceManager.GetString("sSaveToDBDest", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToDBDestInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToDBDestInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToDBInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToDBInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToDBPromptName() As String
			Get
				Return ResourceManager.GetString("sSaveToDBPromptName", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToDBPromptNameInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToDBPromptNameInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFile() As String
			Get
				Return ResourceManager.GetString("sSaveToFile", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileBrowse() As String
			Get
				Return ResourceManager.GetString("sSaveToFileBrowse", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileBrowseInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToFileBrowseInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileCompression() As String
			Get
				Return ResourceManager.GetString("sSaveToFileCompression", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileCompressionInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToFileCompressionInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileFormat() As String
			Get
				Return ResourceManager.GetString("sSaveToFileFormat", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileFormatInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToFileFormatInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToFileInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileQuality() As String
			Get
				Return ResourceManager.GetString("sSaveToFileQuality", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSaveToFileQualityInfo() As String
			Get
				Return ResourceManager.GetString("sSaveToFileQualityInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSetROI() As String
			Get
				Return ResourceManager.GetString("sSetROI", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSetROIInfo() As String
			Get
				Return ResourceManager.GetString("sSetROIInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileDir() As String
			Get
				Return ResourceManager.GetString("sSettingsFileDir", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileDirInfo() As String
			Get
				Return ResourceManager.GetString("sSettingsFileDirInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileList() As String
			Get
				Return ResourceManager.GetString("sSettingsFileList", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileListInfo() As String
			Get
				Return ResourceManager.GetString("sSettingsFileListInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileLoad() As String
			Get
				Return ResourceManager.GetString("sSettingsFileLoad", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileLoadInfo() As String
			Get
				Return ResourceManager.GetString("sSettingsFileLoadInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileSave() As String
			Get
				Return ResourceManager.GetString("sSettingsFileSave", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSettingsFileSaveInfo() As String
			Get
				Return ResourceManager.GetString("sSettingsFileSaveInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSetWBROI() As String
			Get
				Return ResourceManager.GetString("sSetWBROI", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSetWBROIInfo() As String
			Get
				Return ResourceManager.GetString("sSetWBROIInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sShutterCloseDelayInfo() As String
			Get
				Return ResourceManager.GetString("sShutterCloseDelayInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sShutterCommandInfo() As String
			Get
				Return ResourceManager.GetString("sShutterCommandInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sShutterModeInfo() As String
			Get
				Return ResourceManager.GetString("sShutterModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sShutterOpenDelayInfo() As String
			Get
				Return ResourceManager.GetString("sShutterOpenDelayInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSimImageFile() As String
			Get
				Return ResourceManager.GetString("sSimImageFile", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSnapImageInfo() As String
			Get
				Return ResourceManager.GetString("sSnapImageInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSpeedTableInfo() As String
			Get
				Return ResourceManager.GetString("sSpeedTableInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sSyncBInfo() As String
			Get
				Return ResourceManager.GetString("sSyncBInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTemperatureInfo() As String
			Get
				Return ResourceManager.GetString("sTemperatureInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sThreshold() As String
			Get
				Return ResourceManager.GetString("sThreshold", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sThresholdInfo() As String
			Get
				Return ResourceManager.GetString("sThresholdInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTimeInterval() As String
			Get
				Return ResourceManager.GetString("sTimeInterval", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTimeIntervalInfo() As String
			Get
				Return ResourceManager.GetString("sTimeIntervalInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTopLock() As String
			Get
				Return ResourceManager.GetString("sTopLock", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTopLockInfo() As String
			Get
				Return ResourceManager.GetString("sTopLockInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTriggerDelay() As String
			Get
				Return ResourceManager.GetString("sTriggerDelay", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTriggerDelayInfo() As String
			Get
				Return ResourceManager.GetString("sTriggerDelayInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTriggerMode() As String
			Get
				Return ResourceManager.GetString("sTriggerMode", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTriggerModeInfo() As String
			Get
				Return ResourceManager.GetString("sTriggerModeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTriggerType() As String
			Get
				Return ResourceManager.GetString("sTriggerType", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sTriggerTypeInfo() As String
			Get
				Return ResourceManager.GetString("sTriggerTypeInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sVisualGain() As String
			Get
				Return ResourceManager.GetString("sVisualGain", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sVisualGainInfo() As String
			Get
				Return ResourceManager.GetString("sVisualGainInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sWBBlueInfo() As String
			Get
				Return ResourceManager.GetString("sWBBlueInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sWBGreenInfo() As String
			Get
				Return ResourceManager.GetString("sWBGreenInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sWBRedInfo() As String
			Get
				Return ResourceManager.GetString("sWBRedInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sWhiteClip() As String
			Get
				Return ResourceManager.GetString("sWhiteClip", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sWhiteClipInfo() As String
			Get
				Return ResourceManager.GetString("sWhiteClipInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property sWSAccelerationInfo() As String
			Get
				Return ResourceManager.GetString("sWSAccelerationInfo", resourceCulture)
			End Get
		End Property
	End Class
End Namespace
