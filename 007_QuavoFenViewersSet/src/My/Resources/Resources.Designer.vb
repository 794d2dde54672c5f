Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Public Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Viewers.Set.Resources", GetType(Resources).Assembly)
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
        Public Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public ReadOnly Property _sModule() As String
            Get
                Return ResourceManager.GetString("_sModule", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property Dimensions() As String
            Get
                Return ResourceManager.GetString("Dimensions", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property DocumentError() As String
            Get
                Return ResourceManager.GetString("DocumentError", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property End_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("End_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property Experimenter() As String
            Get
                Return ResourceManager.GetString("Experimenter", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property Extract_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Extract_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property extract_dim() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("extract_dim", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property fastforw_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fastforw_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property first_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("first_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property Graylight_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Graylight_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property last_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("last_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property lighting_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lighting_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property QuavoFen_Viewers_Set() As String
            Get
                Return ResourceManager.GetString("QuavoFen_Viewers_Set", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property nameChannel() As String
            Get
                Return ResourceManager.GetString("nameChannel", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property nameFocus() As String
            Get
                Return ResourceManager.GetString("nameFocus", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property nameScan() As String
            Get
                Return ResourceManager.GetString("nameScan", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property nameSite() As String
            Get
                Return ResourceManager.GetString("nameSite", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property nameTime() As String
            Get
                Return ResourceManager.GetString("nameTime", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NChannels() As String
            Get
                Return ResourceManager.GetString("NChannels", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NImagesFrames() As String
            Get
                Return ResourceManager.GetString("NImagesFrames", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NSites() As String
            Get
                Return ResourceManager.GetString("NSites", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NTimePoints() As String
            Get
                Return ResourceManager.GetString("NTimePoints", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NUserDimension1() As String
            Get
                Return ResourceManager.GetString("NUserDimension1", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NUserDimension2() As String
            Get
                Return ResourceManager.GetString("NUserDimension2", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NXScanPositions() As String
            Get
                Return ResourceManager.GetString("NXScanPositions", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NYScanPositions() As String
            Get
                Return ResourceManager.GetString("NYScanPositions", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property NZPositions() As String
            Get
                Return ResourceManager.GetString("NZPositions", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property pause_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pause_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property play_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("play_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property playback_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("playback_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property reload_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reload_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property reload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reload_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property reverse_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reverse_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property rewind_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rewind_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public ReadOnly Property sAllImageSetFiles() As String
            Get
                Return ResourceManager.GetString("sAllImageSetFiles", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sBestFit() As String
            Get
                Return ResourceManager.GetString("sBestFit", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sColorText() As String
            Get
                Return ResourceManager.GetString("sColorText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sColorTitle() As String
            Get
                Return ResourceManager.GetString("sColorTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property SetSavedTo() As String
            Get
                Return ResourceManager.GetString("SetSavedTo", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sExperimentFrom() As String
            Get
                Return ResourceManager.GetString("sExperimentFrom", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sExpTimeFormat() As String
            Get
                Return ResourceManager.GetString("sExpTimeFormat", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sExtractText() As String
            Get
                Return ResourceManager.GetString("sExtractText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sExtractTitle() As String
            Get
                Return ResourceManager.GetString("sExtractTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sImageSet() As String
            Get
                Return ResourceManager.GetString("sImageSet", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sImageSetNavigationTitle() As String
            Get
                Return ResourceManager.GetString("sImageSetNavigationTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sLocationError() As String
            Get
                Return ResourceManager.GetString("sLocationError", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sLongNameChannel() As String
            Get
                Return ResourceManager.GetString("sLongNameChannel", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sLongNameFocus() As String
            Get
                Return ResourceManager.GetString("sLongNameFocus", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sLongNameScan() As String
            Get
                Return ResourceManager.GetString("sLongNameScan", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sLongNameSite() As String
            Get
                Return ResourceManager.GetString("sLongNameSite", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sLongNameTime() As String
            Get
                Return ResourceManager.GetString("sLongNameTime", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sMoveBarText() As String
            Get
                Return ResourceManager.GetString("sMoveBarText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sMoveBarTitle() As String
            Get
                Return ResourceManager.GetString("sMoveBarTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sOptionsText() As String
            Get
                Return ResourceManager.GetString("sOptionsText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sOptionsTitle() As String
            Get
                Return ResourceManager.GetString("sOptionsTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlaceholderText() As String
            Get
                Return ResourceManager.GetString("sPlaceholderText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlayAllFramesText() As String
            Get
                Return ResourceManager.GetString("sPlayAllFramesText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlayAllFramesTitle() As String
            Get
                Return ResourceManager.GetString("sPlayAllFramesTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlayLoopText() As String
            Get
                Return ResourceManager.GetString("sPlayLoopText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlayLoopTitle() As String
            Get
                Return ResourceManager.GetString("sPlayLoopTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlayRateText() As String
            Get
                Return ResourceManager.GetString("sPlayRateText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sPlayRateTitle() As String
            Get
                Return ResourceManager.GetString("sPlayRateTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sResetText() As String
            Get
                Return ResourceManager.GetString("sResetText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sSelectText() As String
            Get
                Return ResourceManager.GetString("sSelectText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sSelectTitle() As String
            Get
                Return ResourceManager.GetString("sSelectTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sSliderText() As String
            Get
                Return ResourceManager.GetString("sSliderText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sUseOriginalFileNames() As String
            Get
                Return ResourceManager.GetString("sUseOriginalFileNames", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sVCRText() As String
            Get
                Return ResourceManager.GetString("sVCRText", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property sVCRTitle() As String
            Get
                Return ResourceManager.GetString("sVCRTitle", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property titlePosition() As String
            Get
                Return ResourceManager.GetString("titlePosition", resourceCulture)
            End Get
        End Property
        
        Public ReadOnly Property Wrap_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wrap_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
