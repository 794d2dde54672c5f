Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Viewers.Image.Resources", GetType(Resources).Assembly)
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
        Friend ReadOnly Property _Module() As String
            Get
                Return ResourceManager.GetString("_Module", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property _General() As String
            Get
                Return ResourceManager.GetString("_General", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property _ModuleStatusBar() As String
            Get
                Return ResourceManager.GetString("_ModuleStatusBar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AllImageFiles() As String
            Get
                Return ResourceManager.GetString("AllImageFiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Apply_all() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Apply_all", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Apply_one() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Apply_one", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Arrow_Down_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Down_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Arrow_Left_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Left_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Arrow_Right_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Right_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Arrow_Up_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Up_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BestFit_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BestFit_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property blinker_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blinker_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bright_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bright_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bumps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bumps", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionChannel() As String
            Get
                Return ResourceManager.GetString("CaptionChannel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionResolution() As String
            Get
                Return ResourceManager.GetString("CaptionResolution", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionScan() As String
            Get
                Return ResourceManager.GetString("CaptionScan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionTime() As String
            Get
                Return ResourceManager.GetString("CaptionTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionUser2() As String
            Get
                Return ResourceManager.GetString("CaptionUser2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionWell() As String
            Get
                Return ResourceManager.GetString("CaptionWell", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CaptionZ() As String
            Get
                Return ResourceManager.GetString("CaptionZ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property close_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property close_square_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_square_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property closeclose_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closeclose_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ColorPickerRect_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ColorPickerRect_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CompressionComboText() As String
            Get
                Return ResourceManager.GetString("CompressionComboText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property contrast_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("contrast_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property copy_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_add_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CouldNotRecognizeFormat() As String
            Get
                Return ResourceManager.GetString("CouldNotRecognizeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property crop_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("crop_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_add_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property down_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("down_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DoYouWantToSave() As String
            Get
                Return ResourceManager.GetString("DoYouWantToSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property dsoDiffOnly() As String
            Get
                Return ResourceManager.GetString("dsoDiffOnly", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property dsoPadFirst() As String
            Get
                Return ResourceManager.GetString("dsoPadFirst", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property dsoPadLast() As String
            Get
                Return ResourceManager.GetString("dsoPadLast", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property dsoWrap() As String
            Get
                Return ResourceManager.GetString("dsoWrap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Duplicate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Duplicate", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property End_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("End_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_off_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_off_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_on_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_on_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_on_blinker_off_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_on_blinker_off_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_on_off_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_on_off_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fastforw_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fastforw_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FileLocked() As String
            Get
                Return ResourceManager.GetString("FileLocked", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FileLockedBy() As String
            Get
                Return ResourceManager.GetString("FileLockedBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property first_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("first_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FrameNumberCaption() As String
            Get
                Return ResourceManager.GetString("FrameNumberCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Gamma_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gamma_16", resourceCulture)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hand_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hand_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property HasAnInvalidValue() As String
            Get
                Return ResourceManager.GetString("HasAnInvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_add_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_close_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_close_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property image_frames_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("image_frames_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_Height_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Height_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_Width_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Width_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_Width_Height_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Width_Height_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ImageSavedTo() As String
            Get
                Return ResourceManager.GetString("ImageSavedTo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property last_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("last_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property layers_back_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("layers_back_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property layers_next_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("layers_next_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LossyWarning() As String
            Get
                Return ResourceManager.GetString("LossyWarning", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MainFormTitle() As String
            Get
                Return ResourceManager.GetString("MainFormTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Max() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Max", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdChannel() As String
            Get
                Return ResourceManager.GetString("mcisdChannel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdDefault() As String
            Get
                Return ResourceManager.GetString("mcisdDefault", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdScan() As String
            Get
                Return ResourceManager.GetString("mcisdScan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdSite() As String
            Get
                Return ResourceManager.GetString("mcisdSite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdTime() As String
            Get
                Return ResourceManager.GetString("mcisdTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdUser1() As String
            Get
                Return ResourceManager.GetString("mcisdUser1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdUser2() As String
            Get
                Return ResourceManager.GetString("mcisdUser2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcisdZ() As String
            Get
                Return ResourceManager.GetString("mcisdZ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcpftNone() As String
            Get
                Return ResourceManager.GetString("mcpftNone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcpftVarDilation3x3() As String
            Get
                Return ResourceManager.GetString("mcpftVarDilation3x3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcpftVarDilation5x5() As String
            Get
                Return ResourceManager.GetString("mcpftVarDilation5x5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcpftVariance3x3() As String
            Get
                Return ResourceManager.GetString("mcpftVariance3x3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcpftVariance5x5() As String
            Get
                Return ResourceManager.GetString("mcpftVariance5x5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property mcpftVariance7x7() As String
            Get
                Return ResourceManager.GetString("mcpftVariance7x7", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MergedSequence() As String
            Get
                Return ResourceManager.GetString("MergedSequence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MergingFiles() As String
            Get
                Return ResourceManager.GetString("MergingFiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Min() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Min", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property None_Black_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("None_Black_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ok_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ok_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OpenAsSequence() As String
            Get
                Return ResourceManager.GetString("OpenAsSequence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OpenBestFit() As String
            Get
                Return ResourceManager.GetString("OpenBestFit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property palette_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("palette_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property palette_reload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("palette_reload_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paste_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pause_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pause_32", resourceCulture)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property playback_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("playback_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property reload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reload_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reset", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property reverse_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reverse_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rewind_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rewind_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Ribbon() As String
            Get
                Return ResourceManager.GetString("Ribbon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property s16x16() As String
            Get
                Return ResourceManager.GetString("s16x16", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property s1x1() As String
            Get
                Return ResourceManager.GetString("s1x1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property s2x2() As String
            Get
                Return ResourceManager.GetString("s2x2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property s4x4() As String
            Get
                Return ResourceManager.GetString("s4x4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property s8x8() As String
            Get
                Return ResourceManager.GetString("s8x8", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sActive() As String
            Get
                Return ResourceManager.GetString("sActive", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sActiveFrame() As String
            Get
                Return ResourceManager.GetString("sActiveFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sActiveFrameInfo() As String
            Get
                Return ResourceManager.GetString("sActiveFrameInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sActiveRange() As String
            Get
                Return ResourceManager.GetString("sActiveRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sActiveRangeInfo() As String
            Get
                Return ResourceManager.GetString("sActiveRangeInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAdd() As String
            Get
                Return ResourceManager.GetString("sAdd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddActiveFrameOnly() As String
            Get
                Return ResourceManager.GetString("sAddActiveFrameOnly", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddActiveFrameOnlyInfo() As String
            Get
                Return ResourceManager.GetString("sAddActiveFrameOnlyInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddAll() As String
            Get
                Return ResourceManager.GetString("sAddAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddAllImages() As String
            Get
                Return ResourceManager.GetString("sAddAllImages", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddAllImagesInfo() As String
            Get
                Return ResourceManager.GetString("sAddAllImagesInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddAllInfo() As String
            Get
                Return ResourceManager.GetString("sAddAllInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddBlankFrame() As String
            Get
                Return ResourceManager.GetString("sAddBlankFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddBlankFrameInfo() As String
            Get
                Return ResourceManager.GetString("sAddBlankFrameInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddFormat() As String
            Get
                Return ResourceManager.GetString("sAddFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddFrames() As String
            Get
                Return ResourceManager.GetString("sAddFrames", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddFramesInfo() As String
            Get
                Return ResourceManager.GetString("sAddFramesInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAddInfo() As String
            Get
                Return ResourceManager.GetString("sAddInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sApply() As String
            Get
                Return ResourceManager.GetString("sApply", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sApplyImageInfo() As String
            Get
                Return ResourceManager.GetString("sApplyImageInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sApplyImageSetInfo() As String
            Get
                Return ResourceManager.GetString("sApplyImageSetInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sApplyInfo() As String
            Get
                Return ResourceManager.GetString("sApplyInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sApplySeqDescr() As String
            Get
                Return ResourceManager.GetString("sApplySeqDescr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sApplySeqTitle() As String
            Get
                Return ResourceManager.GetString("sApplySeqTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAuto() As String
            Get
                Return ResourceManager.GetString("sAuto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAverage() As String
            Get
                Return ResourceManager.GetString("sAverage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAverageInfo() As String
            Get
                Return ResourceManager.GetString("sAverageInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAverageOfAllChannels() As String
            Get
                Return ResourceManager.GetString("sAverageOfAllChannels", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sAverageOfAllChannelsInfo() As String
            Get
                Return ResourceManager.GetString("sAverageOfAllChannelsInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBackground() As String
            Get
                Return ResourceManager.GetString("sBackground", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBackground_() As String
            Get
                Return ResourceManager.GetString("sBackground_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBackgroundChanged() As String
            Get
                Return ResourceManager.GetString("sBackgroundChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBackgroundInfo() As String
            Get
                Return ResourceManager.GetString("sBackgroundInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBackgroundInfoCC() As String
            Get
                Return ResourceManager.GetString("sBackgroundInfoCC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFit() As String
            Get
                Return ResourceManager.GetString("sBestFit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFitAll() As String
            Get
                Return ResourceManager.GetString("sBestFitAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFitAllInfo() As String
            Get
                Return ResourceManager.GetString("sBestFitAllInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFitInfo() As String
            Get
                Return ResourceManager.GetString("sBestFitInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFitOption() As String
            Get
                Return ResourceManager.GetString("sBestFitOption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFitOptionInfo() As String
            Get
                Return ResourceManager.GetString("sBestFitOptionInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFocusPlane() As String
            Get
                Return ResourceManager.GetString("sBestFocusPlane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBestFocusPlaneInfo() As String
            Get
                Return ResourceManager.GetString("sBestFocusPlaneInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBinning_() As String
            Get
                Return ResourceManager.GetString("sBinning_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBinningChangedFormat() As String
            Get
                Return ResourceManager.GetString("sBinningChangedFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBinningFormat() As String
            Get
                Return ResourceManager.GetString("sBinningFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBinningXbyY() As String
            Get
                Return ResourceManager.GetString("sBinningXbyY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBL_() As String
            Get
                Return ResourceManager.GetString("sBL_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBLevel() As String
            Get
                Return ResourceManager.GetString("sBLevel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBlinkingRate() As String
            Get
                Return ResourceManager.GetString("sBlinkingRate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBlinkingRate_() As String
            Get
                Return ResourceManager.GetString("sBlinkingRate_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBlinkingRateInfo() As String
            Get
                Return ResourceManager.GetString("sBlinkingRateInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBottomUp() As String
            Get
                Return ResourceManager.GetString("sBottomUp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBottomUpInfo() As String
            Get
                Return ResourceManager.GetString("sBottomUpInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sBrightness() As String
            Get
                Return ResourceManager.GetString("sBrightness", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ScanningFiles() As String
            Get
                Return ResourceManager.GetString("ScanningFiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sChangeFrame() As String
            Get
                Return ResourceManager.GetString("sChangeFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sChannelsOptions() As String
            Get
                Return ResourceManager.GetString("sChannelsOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scissors_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("scissors_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sClipboard() As String
            Get
                Return ResourceManager.GetString("sClipboard", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sClose() As String
            Get
                Return ResourceManager.GetString("sClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCloseEditMode() As String
            Get
                Return ResourceManager.GetString("sCloseEditMode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCloseEditModeInfo() As String
            Get
                Return ResourceManager.GetString("sCloseEditModeInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColor() As String
            Get
                Return ResourceManager.GetString("sColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColorChangedFormat() As String
            Get
                Return ResourceManager.GetString("sColorChangedFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColorComposite() As String
            Get
                Return ResourceManager.GetString("sColorComposite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColorCompositeDocument() As String
            Get
                Return ResourceManager.GetString("sColorCompositeDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColorCompositeView() As String
            Get
                Return ResourceManager.GetString("sColorCompositeView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColorFormat() As String
            Get
                Return ResourceManager.GetString("sColorFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sColorInfo() As String
            Get
                Return ResourceManager.GetString("sColorInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sContrast() As String
            Get
                Return ResourceManager.GetString("sContrast", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCopy() As String
            Get
                Return ResourceManager.GetString("sCopy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCopyInfo() As String
            Get
                Return ResourceManager.GetString("sCopyInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCurrent() As String
            Get
                Return ResourceManager.GetString("sCurrent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCursorPosition() As String
            Get
                Return ResourceManager.GetString("sCursorPosition", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCursorPositionFormat() As String
            Get
                Return ResourceManager.GetString("sCursorPositionFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCustom() As String
            Get
                Return ResourceManager.GetString("sCustom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCut() As String
            Get
                Return ResourceManager.GetString("sCut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sCutInfo() As String
            Get
                Return ResourceManager.GetString("sCutInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDelete() As String
            Get
                Return ResourceManager.GetString("sDelete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDeleteAll() As String
            Get
                Return ResourceManager.GetString("sDeleteAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDeleteAllImages() As String
            Get
                Return ResourceManager.GetString("sDeleteAllImages", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDeleteAllInfo() As String
            Get
                Return ResourceManager.GetString("sDeleteAllInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDeleteFormat() As String
            Get
                Return ResourceManager.GetString("sDeleteFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDeleteImageInfo() As String
            Get
                Return ResourceManager.GetString("sDeleteImageInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDestinationDisplayChanged() As String
            Get
                Return ResourceManager.GetString("sDestinationDisplayChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDifference() As String
            Get
                Return ResourceManager.GetString("sDifference", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDifferenceInfo() As String
            Get
                Return ResourceManager.GetString("sDifferenceInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDifferenceOptions() As String
            Get
                Return ResourceManager.GetString("sDifferenceOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDifferenceOptionsInfo() As String
            Get
                Return ResourceManager.GetString("sDifferenceOptionsInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDimension() As String
            Get
                Return ResourceManager.GetString("sDimension", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDimensionInfo() As String
            Get
                Return ResourceManager.GetString("sDimensionInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDimensionInfoCC() As String
            Get
                Return ResourceManager.GetString("sDimensionInfoCC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDisplayBCGBWFormat() As String
            Get
                Return ResourceManager.GetString("sDisplayBCGBWFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDisplayBCGFormat() As String
            Get
                Return ResourceManager.GetString("sDisplayBCGFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDisplayChangedFormat() As String
            Get
                Return ResourceManager.GetString("sDisplayChangedFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDye_() As String
            Get
                Return ResourceManager.GetString("sDye_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDyeEditor() As String
            Get
                Return ResourceManager.GetString("sDyeEditor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDyeEditorInfo() As String
            Get
                Return ResourceManager.GetString("sDyeEditorInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDyeList() As String
            Get
                Return ResourceManager.GetString("sDyeList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDyeList_() As String
            Get
                Return ResourceManager.GetString("sDyeList_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sDyeListInfo() As String
            Get
                Return ResourceManager.GetString("sDyeListInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEachChannelSeparately() As String
            Get
                Return ResourceManager.GetString("sEachChannelSeparately", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEachChannelSeparatelyInfo() As String
            Get
                Return ResourceManager.GetString("sEachChannelSeparatelyInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEdit() As String
            Get
                Return ResourceManager.GetString("sEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEditMode() As String
            Get
                Return ResourceManager.GetString("sEditMode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEditModeInfo() As String
            Get
                Return ResourceManager.GetString("sEditModeInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEmissionWavelength() As String
            Get
                Return ResourceManager.GetString("sEmissionWavelength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEmissionWavelength_() As String
            Get
                Return ResourceManager.GetString("sEmissionWavelength_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEnd() As String
            Get
                Return ResourceManager.GetString("sEnd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sEnd_() As String
            Get
                Return ResourceManager.GetString("sEnd_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Seq_Average_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Seq_Average_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Seq_Diff_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Seq_Diff_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SequenceToolbar() As String
            Get
                Return ResourceManager.GetString("SequenceToolbar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExcludeBins() As String
            Get
                Return ResourceManager.GetString("sExcludeBins", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExcludeBinsInfo() As String
            Get
                Return ResourceManager.GetString("sExcludeBinsInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExtract() As String
            Get
                Return ResourceManager.GetString("sExtract", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExtractFrameByFrame() As String
            Get
                Return ResourceManager.GetString("sExtractFrameByFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExtractFrameByFrameInfo() As String
            Get
                Return ResourceManager.GetString("sExtractFrameByFrameInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExtractInfo() As String
            Get
                Return ResourceManager.GetString("sExtractInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExtremeOfAllChannels() As String
            Get
                Return ResourceManager.GetString("sExtremeOfAllChannels", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sExtremeOfAllChannelsInfo() As String
            Get
                Return ResourceManager.GetString("sExtremeOfAllChannelsInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFirst() As String
            Get
                Return ResourceManager.GetString("sFirst", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrame() As String
            Get
                Return ResourceManager.GetString("sFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrameDateTime() As String
            Get
                Return ResourceManager.GetString("sFrameDateTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrameNumber() As String
            Get
                Return ResourceManager.GetString("sFrameNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrameNumberFormat() As String
            Get
                Return ResourceManager.GetString("sFrameNumberFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrameNumberRemovedFormat() As String
            Get
                Return ResourceManager.GetString("sFrameNumberRemovedFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrames() As String
            Get
                Return ResourceManager.GetString("sFrames", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrameTime() As String
            Get
                Return ResourceManager.GetString("sFrameTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrameTimeFormat() As String
            Get
                Return ResourceManager.GetString("sFrameTimeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sFrametimeisnotvalid() As String
            Get
                Return ResourceManager.GetString("sFrametimeisnotvalid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sGallery() As String
            Get
                Return ResourceManager.GetString("sGallery", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sGamma() As String
            Get
                Return ResourceManager.GetString("sGamma", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHeight() As String
            Get
                Return ResourceManager.GetString("sHeight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHorizontalBinning() As String
            Get
                Return ResourceManager.GetString("sHorizontalBinning", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHorizontalOffset() As String
            Get
                Return ResourceManager.GetString("sHorizontalOffset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHue() As String
            Get
                Return ResourceManager.GetString("sHue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sHue_() As String
            Get
                Return ResourceManager.GetString("sHue_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sICalib() As String
            Get
                Return ResourceManager.GetString("sICalib", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sICalibFormat() As String
            Get
                Return ResourceManager.GetString("sICalibFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImage() As String
            Get
                Return ResourceManager.GetString("sImage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImageSet() As String
            Get
                Return ResourceManager.GetString("sImageSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImagesInView() As String
            Get
                Return ResourceManager.GetString("sImagesInView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImageSize() As String
            Get
                Return ResourceManager.GetString("sImageSize", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImageSizeFormat() As String
            Get
                Return ResourceManager.GetString("sImageSizeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImageType() As String
            Get
                Return ResourceManager.GetString("sImageType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sImageTypeFormat() As String
            Get
                Return ResourceManager.GetString("sImageTypeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryView() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewActiveFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewActiveFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewActiveRange() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewActiveRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewAdd() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewAdd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewAddActiveFrameOnly() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewAddActiveFrameOnly", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewAddAll() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewAddAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewAddBlankFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewAddBlankFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewAddLocation() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewAddLocation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewAverage() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewAverage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewCopy() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewCopy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewCopyNew() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewCopyNew", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewCopyNewByFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewCopyNewByFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewCropByFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewCropByFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewCut() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewCut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewDifference() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewDifference", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewDifferenceOptions() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewDifferenceOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewDimension() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewDimension", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewEdit() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewEditClose() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewEditClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewExtract() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewExtract", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewExtractByFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewExtractByFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewFNumber() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewFNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewFRelTime() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewFRelTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewFTime() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewFTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewKeyTipsBestFocusPlane() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewKeyTipsBestFocusPlane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewKeyTipsBottomUp() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewKeyTipsBottomUp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewKeyTipsNormalizeIllumination() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewKeyTipsNormalizeIllumination", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewKeyTipsPrefilter() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewKeyTipsPrefilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewKeyTipsVarianceThreshold() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewKeyTipsVarianceThreshold", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewLeft() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewPaste() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewPaste", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewPasteNew() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewPasteNew", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewPasteNewByFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewPasteNewByFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewRemove() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewRemove", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewResetStyle() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewResetStyle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewResetZoom() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewResetZoom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewRight() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewSelectedFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewSelectedFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewShowEmpty() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewShowEmpty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewShowEvery() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewShowEvery", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewShowEveryFrame() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewShowEveryFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewShowRange() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewShowRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewShowRangeEnd() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewShowRangeEnd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sKeyTipsGalleryViewShowRangeStart() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGalleryViewShowRangeStart", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sLeft() As String
            Get
                Return ResourceManager.GetString("sLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Slice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Slice", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Slicer_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Slicer_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Slicer32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Slicer32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Slices() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Slices", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sLocation() As String
            Get
                Return ResourceManager.GetString("sLocation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sLocationInfo() As String
            Get
                Return ResourceManager.GetString("sLocationInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sLogY() As String
            Get
                Return ResourceManager.GetString("sLogY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sLogYInfo() As String
            Get
                Return ResourceManager.GetString("sLogYInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMagFormat() As String
            Get
                Return ResourceManager.GetString("sMagFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMoveFramesLeftInfo() As String
            Get
                Return ResourceManager.GetString("sMoveFramesLeftInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMoveFramesRightInfo() As String
            Get
                Return ResourceManager.GetString("sMoveFramesRightInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMoveImageDown() As String
            Get
                Return ResourceManager.GetString("sMoveImageDown", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMoveImageLeft() As String
            Get
                Return ResourceManager.GetString("sMoveImageLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMoveImageRight() As String
            Get
                Return ResourceManager.GetString("sMoveImageRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sMoveImageUp() As String
            Get
                Return ResourceManager.GetString("sMoveImageUp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sNextCurrent() As String
            Get
                Return ResourceManager.GetString("sNextCurrent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sNodeOptions() As String
            Get
                Return ResourceManager.GetString("sNodeOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sNone() As String
            Get
                Return ResourceManager.GetString("sNone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sNormalizeIllumination() As String
            Get
                Return ResourceManager.GetString("sNormalizeIllumination", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sNormalizeIlluminationInfo() As String
            Get
                Return ResourceManager.GetString("sNormalizeIlluminationInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOffsetChangedFormat() As String
            Get
                Return ResourceManager.GetString("sOffsetChangedFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOffsetFormat() As String
            Get
                Return ResourceManager.GetString("sOffsetFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOptions() As String
            Get
                Return ResourceManager.GetString("sOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOptionsBody() As String
            Get
                Return ResourceManager.GetString("sOptionsBody", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sOptionsTitle() As String
            Get
                Return ResourceManager.GetString("sOptionsTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPaste() As String
            Get
                Return ResourceManager.GetString("sPaste", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPasteInfo() As String
            Get
                Return ResourceManager.GetString("sPasteInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPasteNew() As String
            Get
                Return ResourceManager.GetString("sPasteNew", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPasteNewByFrame() As String
            Get
                Return ResourceManager.GetString("sPasteNewByFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPasteNewByFrameInfo() As String
            Get
                Return ResourceManager.GetString("sPasteNewByFrameInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPasteNewInfo() As String
            Get
                Return ResourceManager.GetString("sPasteNewInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPause() As String
            Get
                Return ResourceManager.GetString("sPause", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPausePlayback() As String
            Get
                Return ResourceManager.GetString("sPausePlayback", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPixel() As String
            Get
                Return ResourceManager.GetString("sPixel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPixelUncalibrated() As String
            Get
                Return ResourceManager.GetString("sPixelUncalibrated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPixelValue() As String
            Get
                Return ResourceManager.GetString("sPixelValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPixelValueFormatColor() As String
            Get
                Return ResourceManager.GetString("sPixelValueFormatColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPixelValueFormatMono() As String
            Get
                Return ResourceManager.GetString("sPixelValueFormatMono", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPlay() As String
            Get
                Return ResourceManager.GetString("sPlay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPlayBackward() As String
            Get
                Return ResourceManager.GetString("sPlayBackward", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPlayForward() As String
            Get
                Return ResourceManager.GetString("sPlayForward", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPrefilter() As String
            Get
                Return ResourceManager.GetString("sPrefilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sPrefilterInfo() As String
            Get
                Return ResourceManager.GetString("sPrefilterInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRelativeDaysTimeFormat() As String
            Get
                Return ResourceManager.GetString("sRelativeDaysTimeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRelativeTime() As String
            Get
                Return ResourceManager.GetString("sRelativeTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRelativeTimeFormat() As String
            Get
                Return ResourceManager.GetString("sRelativeTimeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRemove() As String
            Get
                Return ResourceManager.GetString("sRemove", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRemoveFramesInfo() As String
            Get
                Return ResourceManager.GetString("sRemoveFramesInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sReset() As String
            Get
                Return ResourceManager.GetString("sReset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetAll() As String
            Get
                Return ResourceManager.GetString("sResetAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetAllInfo() As String
            Get
                Return ResourceManager.GetString("sResetAllInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetBinningInfo() As String
            Get
                Return ResourceManager.GetString("sResetBinningInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetDisplayInfo() As String
            Get
                Return ResourceManager.GetString("sResetDisplayInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetOffsetInfo() As String
            Get
                Return ResourceManager.GetString("sResetOffsetInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetStyle() As String
            Get
                Return ResourceManager.GetString("sResetStyle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetStyleInfo() As String
            Get
                Return ResourceManager.GetString("sResetStyleInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetZoom() As String
            Get
                Return ResourceManager.GetString("sResetZoom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sResetZoomInfo() As String
            Get
                Return ResourceManager.GetString("sResetZoomInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sRight() As String
            Get
                Return ResourceManager.GetString("sRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sROIExtents() As String
            Get
                Return ResourceManager.GetString("sROIExtents", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sROIExtentsFormat() As String
            Get
                Return ResourceManager.GetString("sROIExtentsFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sROISize() As String
            Get
                Return ResourceManager.GetString("sROISize", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sROISizeFormat() As String
            Get
                Return ResourceManager.GetString("sROISizeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sScaleToBestFit() As String
            Get
                Return ResourceManager.GetString("sScaleToBestFit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sScaleToHeight() As String
            Get
                Return ResourceManager.GetString("sScaleToHeight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sScaleToWidth() As String
            Get
                Return ResourceManager.GetString("sScaleToWidth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSCalib() As String
            Get
                Return ResourceManager.GetString("sSCalib", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSCalibFormat() As String
            Get
                Return ResourceManager.GetString("sSCalibFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sScan() As String
            Get
                Return ResourceManager.GetString("sScan", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSelectedFrame() As String
            Get
                Return ResourceManager.GetString("sSelectedFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSelectedFrameInfo() As String
            Get
                Return ResourceManager.GetString("sSelectedFrameInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSetEndFrame() As String
            Get
                Return ResourceManager.GetString("sSetEndFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSetStartFrame() As String
            Get
                Return ResourceManager.GetString("sSetStartFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowBlinkHide() As String
            Get
                Return ResourceManager.GetString("sShowBlinkHide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowBlinkHideInfo() As String
            Get
                Return ResourceManager.GetString("sShowBlinkHideInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowEmpty() As String
            Get
                Return ResourceManager.GetString("sShowEmpty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowEmptyInfo() As String
            Get
                Return ResourceManager.GetString("sShowEmptyInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowEvery() As String
            Get
                Return ResourceManager.GetString("sShowEvery", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowEveryInfo() As String
            Get
                Return ResourceManager.GetString("sShowEveryInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowFrameNumber() As String
            Get
                Return ResourceManager.GetString("sShowFrameNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowFrameNumberInfo() As String
            Get
                Return ResourceManager.GetString("sShowFrameNumberInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowFrameRelativeTime() As String
            Get
                Return ResourceManager.GetString("sShowFrameRelativeTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowFrameRelativeTimeInfo() As String
            Get
                Return ResourceManager.GetString("sShowFrameRelativeTimeInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowFrameTime() As String
            Get
                Return ResourceManager.GetString("sShowFrameTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowFrameTimeInfo() As String
            Get
                Return ResourceManager.GetString("sShowFrameTimeInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowHide() As String
            Get
                Return ResourceManager.GetString("sShowHide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowHideInfo() As String
            Get
                Return ResourceManager.GetString("sShowHideInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowRange() As String
            Get
                Return ResourceManager.GetString("sShowRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sShowRangeInfo() As String
            Get
                Return ResourceManager.GetString("sShowRangeInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSite() As String
            Get
                Return ResourceManager.GetString("sSite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sStart_() As String
            Get
                Return ResourceManager.GetString("sStart_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sStartingFrame() As String
            Get
                Return ResourceManager.GetString("sStartingFrame", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sStartingFrame_() As String
            Get
                Return ResourceManager.GetString("sStartingFrame_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sStyle() As String
            Get
                Return ResourceManager.GetString("sStyle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSuperToolTipFrameNumberFormat() As String
            Get
                Return ResourceManager.GetString("sSuperToolTipFrameNumberFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSuperToolTipFrameRelTimeFormat() As String
            Get
                Return ResourceManager.GetString("sSuperToolTipFrameRelTimeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSuperToolTipFrameTimeFormat() As String
            Get
                Return ResourceManager.GetString("sSuperToolTipFrameTimeFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSuperToolTipFrameXYFormat() As String
            Get
                Return ResourceManager.GetString("sSuperToolTipFrameXYFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSuperToolTipFrameZFormat() As String
            Get
                Return ResourceManager.GetString("sSuperToolTipFrameZFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sSuperToolTipImageNameFormat() As String
            Get
                Return ResourceManager.GetString("sSuperToolTipImageNameFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sTime() As String
            Get
                Return ResourceManager.GetString("sTime", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sTrueRangeOption() As String
            Get
                Return ResourceManager.GetString("sTrueRangeOption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sTrueRangeOptionInfo() As String
            Get
                Return ResourceManager.GetString("sTrueRangeOptionInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sUntitled() As String
            Get
                Return ResourceManager.GetString("sUntitled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sUserName() As String
            Get
                Return ResourceManager.GetString("sUserName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sVarianceThreshold() As String
            Get
                Return ResourceManager.GetString("sVarianceThreshold", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sVarianceThresholdInfo() As String
            Get
                Return ResourceManager.GetString("sVarianceThresholdInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sVerticalBinning() As String
            Get
                Return ResourceManager.GetString("sVerticalBinning", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sVerticalOffset() As String
            Get
                Return ResourceManager.GetString("sVerticalOffset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sWidth() As String
            Get
                Return ResourceManager.GetString("sWidth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sWL_() As String
            Get
                Return ResourceManager.GetString("sWL_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sWLevel() As String
            Get
                Return ResourceManager.GetString("sWLevel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sX_() As String
            Get
                Return ResourceManager.GetString("sX_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sXbyY_() As String
            Get
                Return ResourceManager.GetString("sXbyY_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sY_() As String
            Get
                Return ResourceManager.GetString("sY_", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sZ() As String
            Get
                Return ResourceManager.GetString("sZ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sZoom() As String
            Get
                Return ResourceManager.GetString("sZoom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property sZoomFormat() As String
            Get
                Return ResourceManager.GetString("sZoomFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Tiles_Numbers_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tiles_Numbers_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property UnnamedSaves() As String
            Get
                Return ResourceManager.GetString("UnnamedSaves", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property up_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("up_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property video_track_search_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("video_track_search_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Wrap_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wrap_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property zoom_reload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zoom_reload_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
