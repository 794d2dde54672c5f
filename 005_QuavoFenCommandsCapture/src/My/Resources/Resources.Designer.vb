Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Commands.Capture.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property _sModule() As String
            Get
                Return ResourceManager.GetString("_sModule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cActiveDeviceError() As String
            Get
                Return ResourceManager.GetString("cActiveDeviceError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CannotCopyMeasurements() As String
            Get
                Return ResourceManager.GetString("CannotCopyMeasurements", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Capture_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Capture_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Capture_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Capture_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cDeviceOpenError() As String
            Get
                Return ResourceManager.GetString("cDeviceOpenError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cFileExistsError() As String
            Get
                Return ResourceManager.GetString("cFileExistsError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cFileExistsWarning1() As String
            Get
                Return ResourceManager.GetString("cFileExistsWarning1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cFileExistsWarning2() As String
            Get
                Return ResourceManager.GetString("cFileExistsWarning2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cIPRawFilter() As String
            Get
                Return ResourceManager.GetString("cIPRawFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cLivePreview() As String
            Get
                Return ResourceManager.GetString("cLivePreview", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cLocStop() As String
            Get
                Return ResourceManager.GetString("cLocStop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConfigureCaptureInterface() As String
            Get
                Return ResourceManager.GetString("ConfigureCaptureInterface", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConfigureCaptureInterfaceQuestion() As String
            Get
                Return ResourceManager.GetString("ConfigureCaptureInterfaceQuestion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cSnapMemoryError() As String
            Get
                Return ResourceManager.GetString("cSnapMemoryError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cStreamingPreview() As String
            Get
                Return ResourceManager.GetString("cStreamingPreview", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property cUntitled() As String
            Get
                Return ResourceManager.GetString("cUntitled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MeasurementsFromLivePreviewImageCannotBeCo() As String
            Get
                Return ResourceManager.GetString("MeasurementsFromLivePreviewImageCannotBeCo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property QuavoFen_Commands_Capture() As String
            Get
                Return ResourceManager.GetString("QuavoFen_Commands_Capture", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property play_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("play_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property play_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("play_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireFile() As String
            Get
                Return ResourceManager.GetString("sAcquireFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireFileOpen() As String
            Get
                Return ResourceManager.GetString("sAcquireFileOpen", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireFileRead() As String
            Get
                Return ResourceManager.GetString("sAcquireFileRead", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireFileWrite() As String
            Get
                Return ResourceManager.GetString("sAcquireFileWrite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireGeneric() As String
            Get
                Return ResourceManager.GetString("sAcquireGeneric", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireInit() As String
            Get
                Return ResourceManager.GetString("sAcquireInit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireMemory() As String
            Get
                Return ResourceManager.GetString("sAcquireMemory", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireNotImpl() As String
            Get
                Return ResourceManager.GetString("sAcquireNotImpl", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAcquireParam() As String
            Get
                Return ResourceManager.GetString("sAcquireParam", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCancel() As String
            Get
                Return ResourceManager.GetString("sCancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCancelError() As String
            Get
                Return ResourceManager.GetString("sCancelError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCapture() As String
            Get
                Return ResourceManager.GetString("sCapture", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDoNotShowThisMessageAgain() As String
            Get
                Return ResourceManager.GetString("sDoNotShowThisMessageAgain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHDRCapture() As String
            Get
                Return ResourceManager.GetString("sHDRCapture", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHDRProgressFormat() As String
            Get
                Return ResourceManager.GetString("sHDRProgressFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOK() As String
            Get
                Return ResourceManager.GetString("sOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOpenSettingsError() As String
            Get
                Return ResourceManager.GetString("sOpenSettingsError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRecordingCancelled() As String
            Get
                Return ResourceManager.GetString("sRecordingCancelled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRegionSelection() As String
            Get
                Return ResourceManager.GetString("sRegionSelection", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRegionSelectionCancelled() As String
            Get
                Return ResourceManager.GetString("sRegionSelectionCancelled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRegionSelectionWarning() As String
            Get
                Return ResourceManager.GetString("sRegionSelectionWarning", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSaveSettingsError() As String
            Get
                Return ResourceManager.GetString("sSaveSettingsError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSetAutomaticPrompt() As String
            Get
                Return ResourceManager.GetString("sSetAutomaticPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSetHighExpPrompt() As String
            Get
                Return ResourceManager.GetString("sSetHighExpPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSetLowExpPrompt() As String
            Get
                Return ResourceManager.GetString("sSetLowExpPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSetMidExpPrompt() As String
            Get
                Return ResourceManager.GetString("sSetMidExpPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSnapCancelled() As String
            Get
                Return ResourceManager.GetString("sSnapCancelled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sStreamError() As String
            Get
                Return ResourceManager.GetString("sStreamError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sWaitingForTrigger() As String
            Get
                Return ResourceManager.GetString("sWaitingForTrigger", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sWhiteBalRegionWarning() As String
            Get
                Return ResourceManager.GetString("sWhiteBalRegionWarning", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
