Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Addins.Capture.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to QuavoFen.Addins.Capture.
        '''</summary>
        Friend ReadOnly Property _sModule() As String
            Get
                Return ResourceManager.GetString("_sModule", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_down_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down_left", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_down_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down_right", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_top_left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_top_left", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_top_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_top_right", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BestFit_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BestFit_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Blue_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Blue_12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bright_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bright_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bright_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bright_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property camera_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("camera_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property camera_cancel_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("camera_cancel_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property camera_WB_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("camera_WB_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Acquire.
        '''</summary>
        Friend ReadOnly Property cCaptAdvEnhancePanelAcquireTitle() As String
            Get
                Return ResourceManager.GetString("cCaptAdvEnhancePanelAcquireTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview.
        '''</summary>
        Friend ReadOnly Property cCaptAdvEnhancePanelPreviewTitle() As String
            Get
                Return ResourceManager.GetString("cCaptAdvEnhancePanelPreviewTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Processing.
        '''</summary>
        Friend ReadOnly Property cCaptColorPanelTitle() As String
            Get
                Return ResourceManager.GetString("cCaptColorPanelTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera Configuration.
        '''</summary>
        Friend ReadOnly Property cCaptCustomPanelTitle() As String
            Get
                Return ResourceManager.GetString("cCaptCustomPanelTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Enhance.
        '''</summary>
        Friend ReadOnly Property cCaptEvolvePanelTitle() As String
            Get
                Return ResourceManager.GetString("cCaptEvolvePanelTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Acquire.
        '''</summary>
        Friend ReadOnly Property cCaptMainPanelAcquireTitle() As String
            Get
                Return ResourceManager.GetString("cCaptMainPanelAcquireTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview.
        '''</summary>
        Friend ReadOnly Property cCaptMainPanelPreviewTitle() As String
            Get
                Return ResourceManager.GetString("cCaptMainPanelPreviewTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Acquire.
        '''</summary>
        Friend ReadOnly Property cCaptRegionPanelAcquireTitle() As String
            Get
                Return ResourceManager.GetString("cCaptRegionPanelAcquireTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview.
        '''</summary>
        Friend ReadOnly Property cCaptRegionPanelPreviewTitle() As String
            Get
                Return ResourceManager.GetString("cCaptRegionPanelPreviewTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Processing.
        '''</summary>
        Friend ReadOnly Property cCaptTriggerPanelTitle() As String
            Get
                Return ResourceManager.GetString("cCaptTriggerPanelTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Processing.
        '''</summary>
        Friend ReadOnly Property cCaptWhiteBalPanelTitle() As String
            Get
                Return ResourceManager.GetString("cCaptWhiteBalPanelTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Edit.
        '''</summary>
        Friend ReadOnly Property cEdit() As String
            Get
                Return ResourceManager.GetString("cEdit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview.
        '''</summary>
        Friend ReadOnly Property cLivePreview() As String
            Get
                Return ResourceManager.GetString("cLivePreview", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Please avoid file names with leading dot or underscore. Dots within the file name are not supported when using time lapse or movie or time-series..
        '''</summary>
        Friend ReadOnly Property cLocAvoidFunkyCharas() As String
            Get
                Return ResourceManager.GetString("cLocAvoidFunkyCharas", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Check the Camera configuration Communications Settings..
        '''</summary>
        Friend ReadOnly Property cLocErrorConnection() As String
            Get
                Return ResourceManager.GetString("cLocErrorConnection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Could not initialize camera. Select a configure a camera in the Camera Settings and then initialize the camera system..
        '''</summary>
        Friend ReadOnly Property cLocErrorInitialize() As String
            Get
                Return ResourceManager.GetString("cLocErrorInitialize", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property contrast_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("contrast_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property contrast_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("contrast_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Saving ROI Image.
        '''</summary>
        Friend ReadOnly Property cSaveROI() As String
            Get
                Return ResourceManager.GetString("cSaveROI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Setting ROI.
        '''</summary>
        Friend ReadOnly Property cSetROI() As String
            Get
                Return ResourceManager.GetString("cSetROI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Snap failed memory allocation..
        '''</summary>
        Friend ReadOnly Property cSnapMemoryError() As String
            Get
                Return ResourceManager.GetString("cSnapMemoryError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Streaming failed memory allocation..
        '''</summary>
        Friend ReadOnly Property cStreamMemoryError() As String
            Get
                Return ResourceManager.GetString("cStreamMemoryError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Untitled.
        '''</summary>
        Friend ReadOnly Property cUntitled() As String
            Get
                Return ResourceManager.GetString("cUntitled", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property date_field_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("date_field_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property date_field_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("date_field_add_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DownDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DownDown", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fade_in_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fade_in_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fade_in_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fade_in_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property floppy_disk_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("floppy_disk_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("folder_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gain_Mono_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gain_Mono_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gain_Mono_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gain_Mono_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Gamma_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gamma_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Gamma_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gamma_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Green_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Green_12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hue_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hue_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hue_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hue_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property live_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("live-16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property live_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("live-32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lock_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lock_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lock_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property QuavoFen_Addins_Capture() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("QuavoFen_Addins_Capture", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ok_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ok_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Red_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Red_12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property reload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reload_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ROI_Rectangle_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROI_Rectangle_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ruler_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ruler_add_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Add Scale Bar.
        '''</summary>
        Friend ReadOnly Property s_AddScaleBar() As String
            Get
                Return ResourceManager.GetString("s_AddScaleBar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Auto White Balance.
        '''</summary>
        Friend ReadOnly Property s_AutoWhiteBalance() As String
            Get
                Return ResourceManager.GetString("s_AutoWhiteBalance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera Config Features.
        '''</summary>
        Friend ReadOnly Property s_CameraConfigFeatures() As String
            Get
                Return ResourceManager.GetString("s_CameraConfigFeatures", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Date Time Stamp.
        '''</summary>
        Friend ReadOnly Property s_DateTimeStamp() As String
            Get
                Return ResourceManager.GetString("s_DateTimeStamp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select and apply Setttings.
        '''</summary>
        Friend ReadOnly Property s_SelectApplySavedSettings() As String
            Get
                Return ResourceManager.GetString("s_SelectApplySavedSettings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Time Lapse Settings.
        '''</summary>
        Friend ReadOnly Property s_TimeLapseSettings() As String
            Get
                Return ResourceManager.GetString("s_TimeLapseSettings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to 0 FPS.
        '''</summary>
        Friend ReadOnly Property s0FPS() As String
            Get
                Return ResourceManager.GetString("s0FPS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Capture File.
        '''</summary>
        Friend ReadOnly Property sAcqFileFolderPath() As String
            Get
                Return ResourceManager.GetString("sAcqFileFolderPath", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Acquire.
        '''</summary>
        Friend ReadOnly Property sAcquire() As String
            Get
                Return ResourceManager.GetString("sAcquire", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Acquire Color Correction.
        '''</summary>
        Friend ReadOnly Property sAcquireColorCorrection() As String
            Get
                Return ResourceManager.GetString("sAcquireColorCorrection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Add Scale Bar.
        '''</summary>
        Friend ReadOnly Property sAddScaleBar() As String
            Get
                Return ResourceManager.GetString("sAddScaleBar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Saturation_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Saturation_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Saturation_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Saturation_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Auto Exposure.
        '''</summary>
        Friend ReadOnly Property sAutoExposure() As String
            Get
                Return ResourceManager.GetString("sAutoExposure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bayer Mode.
        '''</summary>
        Friend ReadOnly Property sBayerMode() As String
            Get
                Return ResourceManager.GetString("sBayerMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to  Best White Balance.
        '''</summary>
        Friend ReadOnly Property sBestWhiteBalance() As String
            Get
                Return ResourceManager.GetString("sBestWhiteBalance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Blackout.
        '''</summary>
        Friend ReadOnly Property sBlackout() As String
            Get
                Return ResourceManager.GetString("sBlackout", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Blue.
        '''</summary>
        Friend ReadOnly Property sBlue() As String
            Get
                Return ResourceManager.GetString("sBlue", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera Configuration.
        '''</summary>
        Friend ReadOnly Property sCameraConfig() As String
            Get
                Return ResourceManager.GetString("sCameraConfig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera Features.
        '''</summary>
        Friend ReadOnly Property sCameraFeatures() As String
            Get
                Return ResourceManager.GetString("sCameraFeatures", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No Camera Found.
        '''</summary>
        Friend ReadOnly Property sCameraNotFound() As String
            Get
                Return ResourceManager.GetString("sCameraNotFound", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera ({0}) Not Found.
        '''</summary>
        Friend ReadOnly Property sCameraNotFoundFormat() As String
            Get
                Return ResourceManager.GetString("sCameraNotFoundFormat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera Selection.
        '''</summary>
        Friend ReadOnly Property sCameraSelect() As String
            Get
                Return ResourceManager.GetString("sCameraSelect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No Camera Found. When using {0} you must add a camera under the: &lt;i&gt; Tasks&gt;Media System&gt;Cameras &lt;/i&gt;.
        '''</summary>
        Friend ReadOnly Property sCameraSelectDesc() As String
            Get
                Return ResourceManager.GetString("sCameraSelectDesc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Camera Settings.
        '''</summary>
        Friend ReadOnly Property sCameraSettings() As String
            Get
                Return ResourceManager.GetString("sCameraSettings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Data Destination Target.
        '''</summary>
        Friend ReadOnly Property sCaptDBDestSelection() As String
            Get
                Return ResourceManager.GetString("sCaptDBDestSelection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to select the destination target node.
        '''</summary>
        Friend ReadOnly Property sCaptDBDestTarget() As String
            Get
                Return ResourceManager.GetString("sCaptDBDestTarget", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Data Save Options.
        '''</summary>
        Friend ReadOnly Property sCaptDBOptions() As String
            Get
                Return ResourceManager.GetString("sCaptDBOptions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to File Save Options.
        '''</summary>
        Friend ReadOnly Property sCaptFileOptions() As String
            Get
                Return ResourceManager.GetString("sCaptFileOptions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Naming Call Options.
        '''</summary>
        Friend ReadOnly Property sCaptNameOptions() As String
            Get
                Return ResourceManager.GetString("sCaptNameOptions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Capture Panel.
        '''</summary>
        Friend ReadOnly Property sCapture() As String
            Get
                Return ResourceManager.GetString("sCapture", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Clear Cycles.
        '''</summary>
        Friend ReadOnly Property sClearCycles() As String
            Get
                Return ResourceManager.GetString("sClearCycles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Clear Mode.
        '''</summary>
        Friend ReadOnly Property sClearMode() As String
            Get
                Return ResourceManager.GetString("sClearMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to add a Scale Bar overlay to the active image viewer.
        '''</summary>
        Friend ReadOnly Property sClickAddScaleBar() As String
            Get
                Return ResourceManager.GetString("sClickAddScaleBar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to initiate control matching between the camera and the microscope, improving image enhancement quality.
        '''</summary>
        Friend ReadOnly Property sClickBestExposure() As String
            Get
                Return ResourceManager.GetString("sClickBestExposure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to determine best white point white balancing..
        '''</summary>
        Friend ReadOnly Property sClickBestWhiteBalance() As String
            Get
                Return ResourceManager.GetString("sClickBestWhiteBalance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to set the Camera Features.
        '''</summary>
        Friend ReadOnly Property sClickCameraConfig() As String
            Get
                Return ResourceManager.GetString("sClickCameraConfig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to display the Camera Configuration panel.
        '''</summary>
        Friend ReadOnly Property sClickCameraFeatures() As String
            Get
                Return ResourceManager.GetString("sClickCameraFeatures", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to display the Camera Setting panel.
        '''</summary>
        Friend ReadOnly Property sClickCameraSettings() As String
            Get
                Return ResourceManager.GetString("sClickCameraSettings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to load and apply Camera Settings Profiles.
        '''</summary>
        Friend ReadOnly Property sClickCameraSettingsProfiles() As String
            Get
                Return ResourceManager.GetString("sClickCameraSettingsProfiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Add the Date and Time stamp to a captured image.
        '''</summary>
        Friend ReadOnly Property sClickDateTimeStamp() As String
            Get
                Return ResourceManager.GetString("sClickDateTimeStamp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Enable Dynamic Exposure Auto Control..
        '''</summary>
        Friend ReadOnly Property sClickDynamicAutoExposure() As String
            Get
                Return ResourceManager.GetString("sClickDynamicAutoExposure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Enable the Auto Gain Control Dynamic Range Bar.
        '''</summary>
        Friend ReadOnly Property sClickDynamicAutoRange() As String
            Get
                Return ResourceManager.GetString("sClickDynamicAutoRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to decrease the Exposure..
        '''</summary>
        Friend ReadOnly Property sClickExposureDown() As String
            Get
                Return ResourceManager.GetString("sClickExposureDown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to increase the Exposure..
        '''</summary>
        Friend ReadOnly Property sClickExposureUp() As String
            Get
                Return ResourceManager.GetString("sClickExposureUp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to decrease the Gain..
        '''</summary>
        Friend ReadOnly Property sClickGainDown() As String
            Get
                Return ResourceManager.GetString("sClickGainDown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to increase the Gain..
        '''</summary>
        Friend ReadOnly Property sClickGainUp() As String
            Get
                Return ResourceManager.GetString("sClickGainUp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Live capture Preview mode. Once clicked, you need to select an existing image viewer to display the live camera view..
        '''</summary>
        Friend ReadOnly Property sClickLivePreview() As String
            Get
                Return ResourceManager.GetString("sClickLivePreview", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Activate Time Lapse Acquisition Mode.
        '''</summary>
        Friend ReadOnly Property sClickMovie() As String
            Get
                Return ResourceManager.GetString("sClickMovie", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Reset Auto Range Bar to default..
        '''</summary>
        Friend ReadOnly Property sClickResetAutoRange() As String
            Get
                Return ResourceManager.GetString("sClickResetAutoRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Reset Parameters to Default Values.
        '''</summary>
        Friend ReadOnly Property sClickResetToDefault() As String
            Get
                Return ResourceManager.GetString("sClickResetToDefault", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Activate Snap Image Acquisition Mode..
        '''</summary>
        Friend ReadOnly Property sClickSnapImage() As String
            Get
                Return ResourceManager.GetString("sClickSnapImage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click to Activate Time Lapse Acquisition Mode.
        '''</summary>
        Friend ReadOnly Property sClickTimeLapse() As String
            Get
                Return ResourceManager.GetString("sClickTimeLapse", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Color Filter {RGB}.
        '''</summary>
        Friend ReadOnly Property sColorFilter() As String
            Get
                Return ResourceManager.GetString("sColorFilter", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Color Wheel Correction.
        '''</summary>
        Friend ReadOnly Property sColorWheel() As String
            Get
                Return ResourceManager.GetString("sColorWheel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cooling.
        '''</summary>
        Friend ReadOnly Property sCooling() As String
            Get
                Return ResourceManager.GetString("sCooling", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Date Time Stamp.
        '''</summary>
        Friend ReadOnly Property sDateTimeStamp() As String
            Get
                Return ResourceManager.GetString("sDateTimeStamp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DateTime Stamp Options.
        '''</summary>
        Friend ReadOnly Property sDateTimeStampOptions() As String
            Get
                Return ResourceManager.GetString("sDateTimeStampOptions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error Database Access Manager.
        '''</summary>
        Friend ReadOnly Property sDBDataMgrError() As String
            Get
                Return ResourceManager.GetString("sDBDataMgrError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error Database Nodes.
        '''</summary>
        Friend ReadOnly Property sDBDataNodesError() As String
            Get
                Return ResourceManager.GetString("sDBDataNodesError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Auto Exposure.
        '''</summary>
        Friend ReadOnly Property sDynamicAutoExposure() As String
            Get
                Return ResourceManager.GetString("sDynamicAutoExposure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Auto Range.
        '''</summary>
        Friend ReadOnly Property sDynamicAutoRange() As String
            Get
                Return ResourceManager.GetString("sDynamicAutoRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to EM Gain.
        '''</summary>
        Friend ReadOnly Property sEMGain() As String
            Get
                Return ResourceManager.GetString("sEMGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Enable Simulation.
        '''</summary>
        Friend ReadOnly Property sEnableSimulation() As String
            Get
                Return ResourceManager.GetString("sEnableSimulation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Enable Simulation will cause &lt;i&gt;no image acquisition created&lt;/i&gt; but rather a simulation imaging event is generated.
        '''</summary>
        Friend ReadOnly Property sEnableSimulationInfo() As String
            Get
                Return ResourceManager.GetString("sEnableSimulationInfo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Exposure Down.
        '''</summary>
        Friend ReadOnly Property sExposureDown() As String
            Get
                Return ResourceManager.GetString("sExposureDown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Exposure Up.
        '''</summary>
        Friend ReadOnly Property sExposureUp() As String
            Get
                Return ResourceManager.GetString("sExposureUp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Failed to save settings file...
        '''</summary>
        Friend ReadOnly Property sFailedToSave() As String
            Get
                Return ResourceManager.GetString("sFailedToSave", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fan Control.
        '''</summary>
        Friend ReadOnly Property sFanControl() As String
            Get
                Return ResourceManager.GetString("sFanControl", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Filter Exposure (sec).
        '''</summary>
        Friend ReadOnly Property sFilterExposure() As String
            Get
                Return ResourceManager.GetString("sFilterExposure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Filter Exposure Mode.
        '''</summary>
        Friend ReadOnly Property sFilterExposureMode() As String
            Get
                Return ResourceManager.GetString("sFilterExposureMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Flip Horizontal.
        '''</summary>
        Friend ReadOnly Property sFlipHorizontal() As String
            Get
                Return ResourceManager.GetString("sFlipHorizontal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Flip Vertical.
        '''</summary>
        Friend ReadOnly Property sFlipVertical() As String
            Get
                Return ResourceManager.GetString("sFlipVertical", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Full Size.
        '''</summary>
        Friend ReadOnly Property sFullSize() As String
            Get
                Return ResourceManager.GetString("sFullSize", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Gain Down.
        '''</summary>
        Friend ReadOnly Property sGainDown() As String
            Get
                Return ResourceManager.GetString("sGainDown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Gain Up.
        '''</summary>
        Friend ReadOnly Property sGainUp() As String
            Get
                Return ResourceManager.GetString("sGainUp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Green.
        '''</summary>
        Friend ReadOnly Property sGreen() As String
            Get
                Return ResourceManager.GetString("sGreen", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to High Sensitivity Mode.
        '''</summary>
        Friend ReadOnly Property sHighSensitivityMode() As String
            Get
                Return ResourceManager.GetString("sHighSensitivityMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Intensifier Gain.
        '''</summary>
        Friend ReadOnly Property sIntensifierGain() As String
            Get
                Return ResourceManager.GetString("sIntensifierGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Live Preview.
        '''</summary>
        Friend ReadOnly Property sLivePreview() As String
            Get
                Return ResourceManager.GetString("sLivePreview", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Locked.
        '''</summary>
        Friend ReadOnly Property sLocked() As String
            Get
                Return ResourceManager.GetString("sLocked", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to  Movie.
        '''</summary>
        Friend ReadOnly Property sMovie() As String
            Get
                Return ResourceManager.GetString("sMovie", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to  Millisecs.
        '''</summary>
        Friend ReadOnly Property sMs() As String
            Get
                Return ResourceManager.GetString("sMs", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property snap_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("snap-16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property snap_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("snap-32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to None.
        '''</summary>
        Friend ReadOnly Property sNone() As String
            Get
                Return ResourceManager.GetString("sNone", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Parallel Clocking.
        '''</summary>
        Friend ReadOnly Property sParallelClocking() As String
            Get
                Return ResourceManager.GetString("sParallelClocking", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview.
        '''</summary>
        Friend ReadOnly Property sPreview() As String
            Get
                Return ResourceManager.GetString("sPreview", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview Bayer Mode.
        '''</summary>
        Friend ReadOnly Property sPreviewBayerMode() As String
            Get
                Return ResourceManager.GetString("sPreviewBayerMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preview Color Correction.
        '''</summary>
        Friend ReadOnly Property sPreviewColorCorrection() As String
            Get
                Return ResourceManager.GetString("sPreviewColorCorrection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Processing.
        '''</summary>
        Friend ReadOnly Property sProcessing() As String
            Get
                Return ResourceManager.GetString("sProcessing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Specify image data name...
        '''</summary>
        Friend ReadOnly Property sPromptFilename() As String
            Get
                Return ResourceManager.GetString("sPromptFilename", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Specify image data name:.
        '''</summary>
        Friend ReadOnly Property sPromptImageName() As String
            Get
                Return ResourceManager.GetString("sPromptImageName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Readout Port.
        '''</summary>
        Friend ReadOnly Property sReadoutPort() As String
            Get
                Return ResourceManager.GetString("sReadoutPort", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ReadoutSpeed.
        '''</summary>
        Friend ReadOnly Property sReadoutSpeed() As String
            Get
                Return ResourceManager.GetString("sReadoutSpeed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Red.
        '''</summary>
        Friend ReadOnly Property sRed() As String
            Get
                Return ResourceManager.GetString("sRed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reset to Default.
        '''</summary>
        Friend ReadOnly Property sResetToDefault() As String
            Get
                Return ResourceManager.GetString("sResetToDefault", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select a multi image viewer for the live camera view..
        '''</summary>
        Friend ReadOnly Property sSelectMultiImageViewerForLiveCameraView() As String
            Get
                Return ResourceManager.GetString("sSelectMultiImageViewerForLiveCameraView", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select a standard image viewer for the live camera view..
        '''</summary>
        Friend ReadOnly Property sSelectStandardViewerForLiveCameraView() As String
            Get
                Return ResourceManager.GetString("sSelectStandardViewerForLiveCameraView", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select a two image viewer for the live camera view..
        '''</summary>
        Friend ReadOnly Property sSelectTwoImageViewerForLiveCameraView() As String
            Get
                Return ResourceManager.GetString("sSelectTwoImageViewerForLiveCameraView", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select a valid image viewer for the live camera view..
        '''</summary>
        Friend ReadOnly Property sSelectViewerForLiveCameraView() As String
            Get
                Return ResourceManager.GetString("sSelectViewerForLiveCameraView", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set Best White Balance.
        '''</summary>
        Friend ReadOnly Property sSetBestWhiteBalance() As String
            Get
                Return ResourceManager.GetString("sSetBestWhiteBalance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Settings.
        '''</summary>
        Friend ReadOnly Property sSettings() As String
            Get
                Return ResourceManager.GetString("sSettings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Setting File(s).
        '''</summary>
        Friend ReadOnly Property sSettingsFiles() As String
            Get
                Return ResourceManager.GetString("sSettingsFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shutter Close Delay.
        '''</summary>
        Friend ReadOnly Property sShutterCloseDelay() As String
            Get
                Return ResourceManager.GetString("sShutterCloseDelay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shutter Command.
        '''</summary>
        Friend ReadOnly Property sShutterCommand() As String
            Get
                Return ResourceManager.GetString("sShutterCommand", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shutter Mode.
        '''</summary>
        Friend ReadOnly Property sShutterMode() As String
            Get
                Return ResourceManager.GetString("sShutterMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shutter Open Delay.
        '''</summary>
        Friend ReadOnly Property sShutterOpenDelay() As String
            Get
                Return ResourceManager.GetString("sShutterOpenDelay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sim Image File.
        '''</summary>
        Friend ReadOnly Property sSimImageFile() As String
            Get
                Return ResourceManager.GetString("sSimImageFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Simulation.
        '''</summary>
        Friend ReadOnly Property sSimulation() As String
            Get
                Return ResourceManager.GetString("sSimulation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Snap Image.
        '''</summary>
        Friend ReadOnly Property sSnapImage() As String
            Get
                Return ResourceManager.GetString("sSnapImage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to SpeedTable Entry Index.
        '''</summary>
        Friend ReadOnly Property sSpeedTable() As String
            Get
                Return ResourceManager.GetString("sSpeedTable", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to SyncB.
        '''</summary>
        Friend ReadOnly Property sSyncB() As String
            Get
                Return ResourceManager.GetString("sSyncB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Temperature.
        '''</summary>
        Friend ReadOnly Property sTemperature() As String
            Get
                Return ResourceManager.GetString("sTemperature", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property stereo_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stereo_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property stereo_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stereo_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Time Lapse.
        '''</summary>
        Friend ReadOnly Property sTimeLapse() As String
            Get
                Return ResourceManager.GetString("sTimeLapse", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Time Lapse Options.
        '''</summary>
        Friend ReadOnly Property sTimeLapseOptions() As String
            Get
                Return ResourceManager.GetString("sTimeLapseOptions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Timeout.
        '''</summary>
        Friend ReadOnly Property sTimeout() As String
            Get
                Return ResourceManager.GetString("sTimeout", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to To restore connection to camera, initilize the camera system..
        '''</summary>
        Friend ReadOnly Property sToRestoreConnectionToCamera() As String
            Get
                Return ResourceManager.GetString("sToRestoreConnectionToCamera", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Trigger Delay.
        '''</summary>
        Friend ReadOnly Property sTriggerDelay() As String
            Get
                Return ResourceManager.GetString("sTriggerDelay", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Trigger Mode.
        '''</summary>
        Friend ReadOnly Property sTriggerMode() As String
            Get
                Return ResourceManager.GetString("sTriggerMode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Trigger Type.
        '''</summary>
        Friend ReadOnly Property sTriggerType() As String
            Get
                Return ResourceManager.GetString("sTriggerType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unknown.
        '''</summary>
        Friend ReadOnly Property sUnknown() As String
            Get
                Return ResourceManager.GetString("sUnknown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Visual Gain.
        '''</summary>
        Friend ReadOnly Property sVisualGain() As String
            Get
                Return ResourceManager.GetString("sVisualGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to  Make you have selected a microscope in the &lt;i&gt;MicroscopySystems&gt; and requires a viewer.&lt;/i&gt;.
        '''</summary>
        Friend ReadOnly Property sWarnTarget() As String
            Get
                Return ResourceManager.GetString("sWarnTarget", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to WS Acceleration.
        '''</summary>
        Friend ReadOnly Property sWSAcceleration() As String
            Get
                Return ResourceManager.GetString("sWSAcceleration", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tiles_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tiles_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tiles_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tiles_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property unlock_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("unlock_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property unlock_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("unlock_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpUp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpUp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property views_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("views_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property views_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("views_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Warning_sign_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Warning_sign_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
