Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Addins.SystemSettings.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property administrator_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("administrator_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Air.
        '''</summary>
        Friend ReadOnly Property Air() As String
            Get
                Return ResourceManager.GetString("Air", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All.
        '''</summary>
        Friend ReadOnly Property All() As String
            Get
                Return ResourceManager.GetString("All", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All Files (*.*)|*.*.
        '''</summary>
        Friend ReadOnly Property AllFiles() As String
            Get
                Return ResourceManager.GetString("AllFiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Characteristics.
        '''</summary>
        Friend ReadOnly Property Characteristics() As String
            Get
                Return ResourceManager.GetString("Characteristics", resourceCulture)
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
        Friend ReadOnly Property closeclose_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closeclose_a_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Custom.
        '''</summary>
        Friend ReadOnly Property Custom() As String
            Get
                Return ResourceManager.GetString("Custom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Delete All Lenses.
        '''</summary>
        Friend ReadOnly Property DeleteAllLenses() As String
            Get
                Return ResourceManager.GetString("DeleteAllLenses", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Derived.
        '''</summary>
        Friend ReadOnly Property Derived() As String
            Get
                Return ResourceManager.GetString("Derived", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Description.
        '''</summary>
        Friend ReadOnly Property Description() As String
            Get
                Return ResourceManager.GetString("Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Do you want to delete ALL lenses?.
        '''</summary>
        Friend ReadOnly Property DoYouWantToDeleteALLLenses() As String
            Get
                Return ResourceManager.GetString("DoYouWantToDeleteALLLenses", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dyes.
        '''</summary>
        Friend ReadOnly Property Dyes() As String
            Get
                Return ResourceManager.GetString("Dyes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dye {0} doesn&apos;t exist.
        '''</summary>
        Friend ReadOnly Property DyeX0DoesnTExist() As String
            Get
                Return ResourceManager.GetString("DyeX0DoesnTExist", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Export Calibrations and Lenses.
        '''</summary>
        Friend ReadOnly Property ExportCalibrationsAndLenses() As String
            Get
                Return ResourceManager.GetString("ExportCalibrationsAndLenses", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Favorite.
        '''</summary>
        Friend ReadOnly Property Favorite() As String
            Get
                Return ResourceManager.GetString("Favorite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property floppy_disk_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("floppy_disk_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("folder_32", resourceCulture)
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
        '''  Looks up a localized string similar to Glycerin.
        '''</summary>
        Friend ReadOnly Property Glycerin() As String
            Get
                Return ResourceManager.GetString("Glycerin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_Tint_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Tint_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Import Calibrations and Lenses.
        '''</summary>
        Friend ReadOnly Property ImportCalibrationsAndLenses() As String
            Get
                Return ResourceManager.GetString("ImportCalibrationsAndLenses", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lens_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lens_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lens_green_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lens_green_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Lens Calibrations.
        '''</summary>
        Friend ReadOnly Property LensCalibrations() As String
            Get
                Return ResourceManager.GetString("LensCalibrations", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Lenses.
        '''</summary>
        Friend ReadOnly Property Lenses() As String
            Get
                Return ResourceManager.GetString("Lenses", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Lens files (*.xml)|*.xml.
        '''</summary>
        Friend ReadOnly Property LensFiles() As String
            Get
                Return ResourceManager.GetString("LensFiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Lens {0} doesn&apos;t exist.
        '''</summary>
        Friend ReadOnly Property LensX0DoesnTExist() As String
            Get
                Return ResourceManager.GetString("LensX0DoesnTExist", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Load Lenses File.
        '''</summary>
        Friend ReadOnly Property LoadLensesFile() As String
            Get
                Return ResourceManager.GetString("LoadLensesFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Magnification.
        '''</summary>
        Friend ReadOnly Property Magnification() As String
            Get
                Return ResourceManager.GetString("Magnification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Manufacturer.
        '''</summary>
        Friend ReadOnly Property Manufacturer() As String
            Get
                Return ResourceManager.GetString("Manufacturer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Medium.
        '''</summary>
        Friend ReadOnly Property Medium() As String
            Get
                Return ResourceManager.GetString("Medium", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to NA.
        '''</summary>
        Friend ReadOnly Property NA() As String
            Get
                Return ResourceManager.GetString("NA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New Lens.
        '''</summary>
        Friend ReadOnly Property NewLens() As String
            Get
                Return ResourceManager.GetString("NewLens", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Oil.
        '''</summary>
        Friend ReadOnly Property Oil() As String
            Get
                Return ResourceManager.GetString("Oil", resourceCulture)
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
        '''  Looks up a localized string similar to Optical Characteristics.
        '''</summary>
        Friend ReadOnly Property OpticalCharacteristics() As String
            Get
                Return ResourceManager.GetString("OpticalCharacteristics", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Part Number.
        '''</summary>
        Friend ReadOnly Property PartNumber() As String
            Get
                Return ResourceManager.GetString("PartNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Red_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Red_12", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to RI.
        '''</summary>
        Friend ReadOnly Property RI() As String
            Get
                Return ResourceManager.GetString("RI", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string containing the ribbon definition (XML) of the add-in.
        '''</summary>
        Friend ReadOnly Property Ribbon() As String
            Get
                Return ResourceManager.GetString("Ribbon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ruler_administrator_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ruler_administrator_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Active Dye.
        '''</summary>
        Friend ReadOnly Property sActiveDye() As String
            Get
                Return ResourceManager.GetString("sActiveDye", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The dye currently used with this system.
        '''</summary>
        Friend ReadOnly Property sActiveDyeDescr() As String
            Get
                Return ResourceManager.GetString("sActiveDyeDescr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Active Image Calibration.
        '''</summary>
        Friend ReadOnly Property sActiveImageCal() As String
            Get
                Return ResourceManager.GetString("sActiveImageCal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Active Lens.
        '''</summary>
        Friend ReadOnly Property sActiveLens() As String
            Get
                Return ResourceManager.GetString("sActiveLens", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The lens for which the calibration is valid.
        '''</summary>
        Friend ReadOnly Property sActiveLensDescr() As String
            Get
                Return ResourceManager.GetString("sActiveLensDescr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to also Image.
        '''</summary>
        Friend ReadOnly Property sAlsoImage() As String
            Get
                Return ResourceManager.GetString("sAlsoImage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save lenses file.
        '''</summary>
        Friend ReadOnly Property SaveLensesFile() As String
            Get
                Return ResourceManager.GetString("SaveLensesFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_normal2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_normal2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_NormalLock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_NormalLock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_ref2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_ref2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_RefLock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_RefLock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_RefSys2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_RefSys2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_RefSysLock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_RefSysLock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_Sys2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_Sys2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sb_SysLock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sb_SysLock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Calibration.
        '''</summary>
        Friend ReadOnly Property sCalibration() As String
            Get
                Return ResourceManager.GetString("sCalibration", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Click Apply to apply changes to {0}.
        '''</summary>
        Friend ReadOnly Property sClickApply() As String
            Get
                Return ResourceManager.GetString("sClickApply", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Click Apply to apply changes to lens {0}.
        '''</summary>
        Friend ReadOnly Property sClickApplyLens() As String
            Get
                Return ResourceManager.GetString("sClickApplyLens", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Description.
        '''</summary>
        Friend ReadOnly Property sDescription() As String
            Get
                Return ResourceManager.GetString("sDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The passive-signal wavelength.
        '''</summary>
        Friend ReadOnly Property sDisplayWavelength() As String
            Get
                Return ResourceManager.GetString("sDisplayWavelength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The wavelength of the light that is the result of excitation and that is visible.
        '''</summary>
        Friend ReadOnly Property sEmissionWavelength() As String
            Get
                Return ResourceManager.GetString("sEmissionWavelength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The wavelength to which the dye is sensitive and that will excite it.
        '''</summary>
        Friend ReadOnly Property sExcitationWavelength() As String
            Get
                Return ResourceManager.GetString("sExcitationWavelength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Could not load File. Try again..
        '''</summary>
        Friend ReadOnly Property sFileLoadError() As String
            Get
                Return ResourceManager.GetString("sFileLoadError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} {1}.
        '''</summary>
        Friend ReadOnly Property sMagFormat() As String
            Get
                Return ResourceManager.GetString("sMagFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Magnification.
        '''</summary>
        Friend ReadOnly Property sMagnification() As String
            Get
                Return ResourceManager.GetString("sMagnification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Manufacturer.
        '''</summary>
        Friend ReadOnly Property sManufacturer() As String
            Get
                Return ResourceManager.GetString("sManufacturer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Medium.
        '''</summary>
        Friend ReadOnly Property sMedium() As String
            Get
                Return ResourceManager.GetString("sMedium", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The medium between object and lens (medium between front lens and object in case of multi-element lens like an objective).
        '''</summary>
        Friend ReadOnly Property sMediumDescr() As String
            Get
                Return ResourceManager.GetString("sMediumDescr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ^.
        '''</summary>
        Friend ReadOnly Property sModule() As String
            Get
                Return ResourceManager.GetString("sModule", resourceCulture)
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
        '''  Looks up a localized string similar to Numerical Aperture.
        '''</summary>
        Friend ReadOnly Property sNumericalAperture() As String
            Get
                Return ResourceManager.GetString("sNumericalAperture", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Spacing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spacing", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Part Number.
        '''</summary>
        Friend ReadOnly Property sPartNumber() As String
            Get
                Return ResourceManager.GetString("sPartNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Refractive Index.
        '''</summary>
        Friend ReadOnly Property sRefractiveIndex() As String
            Get
                Return ResourceManager.GetString("sRefractiveIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The calibration of the imaging system at the {0} PortModule, i.e. the lens magnification and the camera binning. You can use this system calibration to calibrate a springcase..
        '''</summary>
        Friend ReadOnly Property sSysCalDescr() As String
            Get
                Return ResourceManager.GetString("sSysCalDescr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to System Calibration.
        '''</summary>
        Friend ReadOnly Property sSystemCalibration() As String
            Get
                Return ResourceManager.GetString("sSystemCalibration", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property star_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("star_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ?.
        '''</summary>
        Friend ReadOnly Property sUnknown() As String
            Get
                Return ResourceManager.GetString("sUnknown", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The file you are trying to load is of another type. Try again..
        '''</summary>
        Friend ReadOnly Property sWrongFileFormat() As String
            Get
                Return ResourceManager.GetString("sWrongFileFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Water.
        '''</summary>
        Friend ReadOnly Property Water() As String
            Get
                Return ResourceManager.GetString("Water", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
