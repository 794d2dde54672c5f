Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.Addins.TilingView.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property _sModule() As String
            Get
                Return ResourceManager.GetString("_sModule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AdjustTileIntensitiesToMatchNeighboringEdges() As String
            Get
                Return ResourceManager.GetString("AdjustTileIntensitiesToMatchNeighboringEdges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Align_Cascade_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Align_Cascade_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Align_Column_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Align_Column_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Align_Rows_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Align_Rows_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Align_XYZ_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Align_XYZ_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property aling_top_edge_2_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aling_top_edge_2_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property aling_top_edge_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aling_top_edge_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ApplyShadingCorrectionToAllTiles() As String
            Get
                Return ResourceManager.GetString("ApplyShadingCorrectionToAllTiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Average() As String
            Get
                Return ResourceManager.GetString("Average", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFit_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BestFit_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bright_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bright_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close_a_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property closeclose_a_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closeclose_a_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ColorPickerImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ColorPickerImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("copy_add_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Correct() As String
            Get
                Return ResourceManager.GetString("Correct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CorrectBackground() As String
            Get
                Return ResourceManager.GetString("CorrectBackground", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CorrectShading() As String
            Get
                Return ResourceManager.GetString("CorrectShading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurrentBackgroundImageIsBrB0Frame1B() As String
            Get
                Return ResourceManager.GetString("CurrentBackgroundImageIsBrB0Frame1B", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property document_add_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_add_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Font_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Font_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Font_Bold_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Font_Bold_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Font_Itaic_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Font_Itaic_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Font_Underline_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Font_Underline_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Background_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Background_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Edge_Image_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Edge_Image_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Move_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Move_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_ok_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_ok_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Stitching_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Stitching_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Tiling_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Tiling_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Image_Width_Height_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Width_Height_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MatchingThreshold() As String
            Get
                Return ResourceManager.GetString("MatchingThreshold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MatchingThresholdKeytip() As String
            Get
                Return ResourceManager.GetString("MatchingThresholdKeytip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MatchingThresholdTooltip() As String
            Get
                Return ResourceManager.GetString("MatchingThresholdTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasuringEdges() As String
            Get
                Return ResourceManager.GetString("MeasuringEdges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property QuavoFen_Addins_TilingView() As String
            Get
                Return ResourceManager.GetString("QuavoFen_Addins_TilingView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoBackgroundImageSelected() As String
            Get
                Return ResourceManager.GetString("NoBackgroundImageSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Normalize() As String
            Get
                Return ResourceManager.GetString("Normalize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NormalizeTiles() As String
            Get
                Return ResourceManager.GetString("NormalizeTiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OcxState() As Object
            Get
                Dim obj As Object = ResourceManager.GetObject("OcxState", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property ok_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ok_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property palette_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("palette_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reload_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("reload_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ROI_Rectangle_Arrow_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROI_Rectangle_Arrow_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sAdd() As String
            Get
                Return ResourceManager.GetString("sAdd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAddAll() As String
            Get
                Return ResourceManager.GetString("sAddAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAddAllInfo() As String
            Get
                Return ResourceManager.GetString("sAddAllInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAddImage() As String
            Get
                Return ResourceManager.GetString("sAddImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAddImages() As String
            Get
                Return ResourceManager.GetString("sAddImages", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAddInfo() As String
            Get
                Return ResourceManager.GetString("sAddInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAlign() As String
            Get
                Return ResourceManager.GetString("sAlign", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAlignImages() As String
            Get
                Return ResourceManager.GetString("sAlignImages", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAllowResize() As String
            Get
                Return ResourceManager.GetString("sAllowResize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAllowResizeInfo() As String
            Get
                Return ResourceManager.GetString("sAllowResizeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sApodization() As String
            Get
                Return ResourceManager.GetString("sApodization", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAuto() As String
            Get
                Return ResourceManager.GetString("sAuto", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAutoResize() As String
            Get
                Return ResourceManager.GetString("sAutoResize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAutoResizeInfo() As String
            Get
                Return ResourceManager.GetString("sAutoResizeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAutoStitching() As String
            Get
                Return ResourceManager.GetString("sAutoStitching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAutoStitchingInfo() As String
            Get
                Return ResourceManager.GetString("sAutoStitchingInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBackground() As String
            Get
                Return ResourceManager.GetString("sBackground", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBackgroundInfo() As String
            Get
                Return ResourceManager.GetString("sBackgroundInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBestFit() As String
            Get
                Return ResourceManager.GetString("sBestFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBlendingGradient() As String
            Get
                Return ResourceManager.GetString("sBlendingGradient", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBlendingMethod() As String
            Get
                Return ResourceManager.GetString("sBlendingMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBlendingMethodInfo() As String
            Get
                Return ResourceManager.GetString("sBlendingMethodInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBlendingNone() As String
            Get
                Return ResourceManager.GetString("sBlendingNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBlendingTrim() As String
            Get
                Return ResourceManager.GetString("sBlendingTrim", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBorder() As String
            Get
                Return ResourceManager.GetString("sBorder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBorderInfo() As String
            Get
                Return ResourceManager.GetString("sBorderInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBoundaries() As String
            Get
                Return ResourceManager.GetString("sBoundaries", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBoundariesInfo() As String
            Get
                Return ResourceManager.GetString("sBoundariesInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBrighten() As String
            Get
                Return ResourceManager.GetString("sBrighten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBrightenDisplayIncreasingGamma() As String
            Get
                Return ResourceManager.GetString("sBrightenDisplayIncreasingGamma", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sByColumns() As String
            Get
                Return ResourceManager.GetString("sByColumns", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sByColumnsInfo() As String
            Get
                Return ResourceManager.GetString("sByColumnsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sByRows() As String
            Get
                Return ResourceManager.GetString("sByRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sByRowsInfo() As String
            Get
                Return ResourceManager.GetString("sByRowsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sByXYZ() As String
            Get
                Return ResourceManager.GetString("sByXYZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sByXYZInfo() As String
            Get
                Return ResourceManager.GetString("sByXYZInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScalingTiles() As String
            Get
                Return ResourceManager.GetString("ScalingTiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCascade() As String
            Get
                Return ResourceManager.GetString("sCascade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCascadeInfo() As String
            Get
                Return ResourceManager.GetString("sCascadeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sColumns() As String
            Get
                Return ResourceManager.GetString("sColumns", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sColumnsInfo() As String
            Get
                Return ResourceManager.GetString("sColumnsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCorrelationFull() As String
            Get
                Return ResourceManager.GetString("sCorrelationFull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCorrelationMethod() As String
            Get
                Return ResourceManager.GetString("sCorrelationMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCorrelationMethodInfo() As String
            Get
                Return ResourceManager.GetString("sCorrelationMethodInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCorrelationPhase() As String
            Get
                Return ResourceManager.GetString("sCorrelationPhase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCreateImage() As String
            Get
                Return ResourceManager.GetString("sCreateImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCreateImageInfo() As String
            Get
                Return ResourceManager.GetString("sCreateImageInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDarken() As String
            Get
                Return ResourceManager.GetString("sDarken", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDarkenDisplayDecreasingGamma() As String
            Get
                Return ResourceManager.GetString("sDarkenDisplayDecreasingGamma", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDateFormat() As String
            Get
                Return ResourceManager.GetString("sDateFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDelete() As String
            Get
                Return ResourceManager.GetString("sDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDeleteAll() As String
            Get
                Return ResourceManager.GetString("sDeleteAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDeleteAllImages() As String
            Get
                Return ResourceManager.GetString("sDeleteAllImages", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDeleteAllInfo() As String
            Get
                Return ResourceManager.GetString("sDeleteAllInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDeleteImage() As String
            Get
                Return ResourceManager.GetString("sDeleteImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDeleteInfo() As String
            Get
                Return ResourceManager.GetString("sDeleteInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDeleteSelectedImages() As String
            Get
                Return ResourceManager.GetString("sDeleteSelectedImages", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDisplay() As String
            Get
                Return ResourceManager.GetString("sDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SearchRadius() As String
            Get
                Return ResourceManager.GetString("SearchRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SearchRadiusTooltip() As String
            Get
                Return ResourceManager.GetString("SearchRadiusTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sEdit() As String
            Get
                Return ResourceManager.GetString("sEdit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectATileAndClickThisButtonAgain() As String
            Get
                Return ResourceManager.GetString("SelectATileAndClickThisButtonAgain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectedTile() As String
            Get
                Return ResourceManager.GetString("SelectedTile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SetSelectedTileAsBackgroundImage() As String
            Get
                Return ResourceManager.GetString("SetSelectedTileAsBackgroundImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SetTileAsBackground() As String
            Get
                Return ResourceManager.GetString("SetTileAsBackground", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFlipLR() As String
            Get
                Return ResourceManager.GetString("sFlipLR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFlipLRInfo() As String
            Get
                Return ResourceManager.GetString("sFlipLRInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFlipTB() As String
            Get
                Return ResourceManager.GetString("sFlipTB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFlipTBInfo() As String
            Get
                Return ResourceManager.GetString("sFlipTBInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFont() As String
            Get
                Return ResourceManager.GetString("sFont", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontBold() As String
            Get
                Return ResourceManager.GetString("sFontBold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontBoldInfo() As String
            Get
                Return ResourceManager.GetString("sFontBoldInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontColor() As String
            Get
                Return ResourceManager.GetString("sFontColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontColorInfo() As String
            Get
                Return ResourceManager.GetString("sFontColorInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontItalic() As String
            Get
                Return ResourceManager.GetString("sFontItalic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontItalicInfo() As String
            Get
                Return ResourceManager.GetString("sFontItalicInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontName() As String
            Get
                Return ResourceManager.GetString("sFontName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontNameInfo() As String
            Get
                Return ResourceManager.GetString("sFontNameInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontSize() As String
            Get
                Return ResourceManager.GetString("sFontSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontSizeInfo() As String
            Get
                Return ResourceManager.GetString("sFontSizeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontUnder() As String
            Get
                Return ResourceManager.GetString("sFontUnder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFontUnderInfo() As String
            Get
                Return ResourceManager.GetString("sFontUnderInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFrameNumberFormat() As String
            Get
                Return ResourceManager.GetString("sFrameNumberFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGapX() As String
            Get
                Return ResourceManager.GetString("sGapX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGapXInfo() As String
            Get
                Return ResourceManager.GetString("sGapXInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGapY() As String
            Get
                Return ResourceManager.GetString("sGapY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGapYInfo() As String
            Get
                Return ResourceManager.GetString("sGapYInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Shading() As String
            Get
                Return ResourceManager.GetString("Shading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShadingCorrect_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShadingCorrect_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property shadow_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("shadow_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sHDecreasing() As String
            Get
                Return ResourceManager.GetString("sHDecreasing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sHDecreasingInfo() As String
            Get
                Return ResourceManager.GetString("sHDecreasingInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sHIncreasing() As String
            Get
                Return ResourceManager.GetString("sHIncreasing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sHIncreasingInfo() As String
            Get
                Return ResourceManager.GetString("sHIncreasingInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImageDeselected() As String
            Get
                Return ResourceManager.GetString("sImageDeselected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImageMoved() As String
            Get
                Return ResourceManager.GetString("sImageMoved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImageResized() As String
            Get
                Return ResourceManager.GetString("sImageResized", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImageSelected() As String
            Get
                Return ResourceManager.GetString("sImageSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sInfo() As String
            Get
                Return ResourceManager.GetString("sInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SizeOfTheSmoothingFilterInPercentsOfTheTileSize() As String
            Get
                Return ResourceManager.GetString("SizeOfTheSmoothingFilterInPercentsOfTheTileSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeepAspectRatio() As String
            Get
                Return ResourceManager.GetString("sKeepAspectRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeepAspectRatioInfo() As String
            Get
                Return ResourceManager.GetString("sKeepAspectRatioInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipAdd() As String
            Get
                Return ResourceManager.GetString("sKeyTipAdd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipCascade() As String
            Get
                Return ResourceManager.GetString("sKeyTipCascade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipDel() As String
            Get
                Return ResourceManager.GetString("sKeyTipDel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipDelAll() As String
            Get
                Return ResourceManager.GetString("sKeyTipDelAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipHDecreasing() As String
            Get
                Return ResourceManager.GetString("sKeyTipHDecreasing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipHIncreasing() As String
            Get
                Return ResourceManager.GetString("sKeyTipHIncreasing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsAllowResize() As String
            Get
                Return ResourceManager.GetString("sKeyTipsAllowResize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsAutoResize() As String
            Get
                Return ResourceManager.GetString("sKeyTipsAutoResize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsAutoStitching() As String
            Get
                Return ResourceManager.GetString("sKeyTipsAutoStitching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsBackground() As String
            Get
                Return ResourceManager.GetString("sKeyTipsBackground", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsBlendingMethod() As String
            Get
                Return ResourceManager.GetString("sKeyTipsBlendingMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsBorder() As String
            Get
                Return ResourceManager.GetString("sKeyTipsBorder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsBoundaries() As String
            Get
                Return ResourceManager.GetString("sKeyTipsBoundaries", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsByColumns() As String
            Get
                Return ResourceManager.GetString("sKeyTipsByColumns", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsByRows() As String
            Get
                Return ResourceManager.GetString("sKeyTipsByRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsByXYZ() As String
            Get
                Return ResourceManager.GetString("sKeyTipsByXYZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsColumns() As String
            Get
                Return ResourceManager.GetString("sKeyTipsColumns", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsCorrelationMethod() As String
            Get
                Return ResourceManager.GetString("sKeyTipsCorrelationMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsCreateImage() As String
            Get
                Return ResourceManager.GetString("sKeyTipsCreateImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsFlipLR() As String
            Get
                Return ResourceManager.GetString("sKeyTipsFlipLR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsFlipTB() As String
            Get
                Return ResourceManager.GetString("sKeyTipsFlipTB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsGapX() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGapX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsGapY() As String
            Get
                Return ResourceManager.GetString("sKeyTipsGapY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsKeepAspectRatio() As String
            Get
                Return ResourceManager.GetString("sKeyTipsKeepAspectRatio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsNone() As String
            Get
                Return ResourceManager.GetString("sKeyTipsNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsOverlapX() As String
            Get
                Return ResourceManager.GetString("sKeyTipsOverlapX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsOverlapY() As String
            Get
                Return ResourceManager.GetString("sKeyTipsOverlapY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsPatternMatching() As String
            Get
                Return ResourceManager.GetString("sKeyTipsPatternMatching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsPreFilter() As String
            Get
                Return ResourceManager.GetString("sKeyTipsPreFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsResetSize() As String
            Get
                Return ResourceManager.GetString("sKeyTipsResetSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsResultTypeImage() As String
            Get
                Return ResourceManager.GetString("sKeyTipsResultTypeImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsResultTypeSet() As String
            Get
                Return ResourceManager.GetString("sKeyTipsResultTypeSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsResultTypeSetCopy() As String
            Get
                Return ResourceManager.GetString("sKeyTipsResultTypeSetCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsResultTypeSetTiled() As String
            Get
                Return ResourceManager.GetString("sKeyTipsResultTypeSetTiled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsROIDelete() As String
            Get
                Return ResourceManager.GetString("sKeyTipsROIDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsROIMode() As String
            Get
                Return ResourceManager.GetString("sKeyTipsROIMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsRows() As String
            Get
                Return ResourceManager.GetString("sKeyTipsRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsSearchRadius() As String
            Get
                Return ResourceManager.GetString("sKeyTipsSearchRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsSettings() As String
            Get
                Return ResourceManager.GetString("sKeyTipsSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsShowInfo() As String
            Get
                Return ResourceManager.GetString("sKeyTipsShowInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsSnapToEdge() As String
            Get
                Return ResourceManager.GetString("sKeyTipsSnapToEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsStitchingOrder() As String
            Get
                Return ResourceManager.GetString("sKeyTipsStitchingOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsTransparency() As String
            Get
                Return ResourceManager.GetString("sKeyTipsTransparency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsUniformOverlaps() As String
            Get
                Return ResourceManager.GetString("sKeyTipsUniformOverlaps", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipsZOrder() As String
            Get
                Return ResourceManager.GetString("sKeyTipsZOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sKeyTipTilingView() As String
            Get
                Return ResourceManager.GetString("sKeyTipTilingView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Smoothing() As String
            Get
                Return ResourceManager.GetString("Smoothing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNone() As String
            Get
                Return ResourceManager.GetString("sNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNoneInfo() As String
            Get
                Return ResourceManager.GetString("sNoneInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOffset() As String
            Get
                Return ResourceManager.GetString("sOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOnTileImagesError() As String
            Get
                Return ResourceManager.GetString("sOnTileImagesError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOptions() As String
            Get
                Return ResourceManager.GetString("sOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOrder() As String
            Get
                Return ResourceManager.GetString("sOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOverlapX() As String
            Get
                Return ResourceManager.GetString("sOverlapX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOverlapXInfo() As String
            Get
                Return ResourceManager.GetString("sOverlapXInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOverlapY() As String
            Get
                Return ResourceManager.GetString("sOverlapY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOverlapYInfo() As String
            Get
                Return ResourceManager.GetString("sOverlapYInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPatternMatching() As String
            Get
                Return ResourceManager.GetString("sPatternMatching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPatternMatchingInfo() As String
            Get
                Return ResourceManager.GetString("sPatternMatchingInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilter() As String
            Get
                Return ResourceManager.GetString("sPreFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterInfo() As String
            Get
                Return ResourceManager.GetString("sPreFilterInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterLaplace3x3() As String
            Get
                Return ResourceManager.GetString("sPreFilterLaplace3x3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterLaplace5x5() As String
            Get
                Return ResourceManager.GetString("sPreFilterLaplace5x5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterNone() As String
            Get
                Return ResourceManager.GetString("sPreFilterNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterSobel() As String
            Get
                Return ResourceManager.GetString("sPreFilterSobel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterVariance3x3() As String
            Get
                Return ResourceManager.GetString("sPreFilterVariance3x3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPreFilterVariance5x5() As String
            Get
                Return ResourceManager.GetString("sPreFilterVariance5x5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sReset() As String
            Get
                Return ResourceManager.GetString("sReset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResetLUTOnTheTiles() As String
            Get
                Return ResourceManager.GetString("sResetLUTOnTheTiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResetSize() As String
            Get
                Return ResourceManager.GetString("sResetSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResetSizeInfo() As String
            Get
                Return ResourceManager.GetString("sResetSizeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResult() As String
            Get
                Return ResourceManager.GetString("sResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultType() As String
            Get
                Return ResourceManager.GetString("sResultType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeImage() As String
            Get
                Return ResourceManager.GetString("sResultTypeImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeImageInfo() As String
            Get
                Return ResourceManager.GetString("sResultTypeImageInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeInfo() As String
            Get
                Return ResourceManager.GetString("sResultTypeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeSet() As String
            Get
                Return ResourceManager.GetString("sResultTypeSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeSetCopy() As String
            Get
                Return ResourceManager.GetString("sResultTypeSetCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeSetCopyInfo() As String
            Get
                Return ResourceManager.GetString("sResultTypeSetCopyInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeSetInfo() As String
            Get
                Return ResourceManager.GetString("sResultTypeSetInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeSetTiled() As String
            Get
                Return ResourceManager.GetString("sResultTypeSetTiled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sResultTypeSetTiledInfo() As String
            Get
                Return ResourceManager.GetString("sResultTypeSetTiledInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sROIDelete() As String
            Get
                Return ResourceManager.GetString("sROIDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sROIDeleteInfo() As String
            Get
                Return ResourceManager.GetString("sROIDeleteInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sROIMode() As String
            Get
                Return ResourceManager.GetString("sROIMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sROIModeInfo() As String
            Get
                Return ResourceManager.GetString("sROIModeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sRows() As String
            Get
                Return ResourceManager.GetString("sRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sRowsInfo() As String
            Get
                Return ResourceManager.GetString("sRowsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSetABestFitDisplayRangeToTheTiles() As String
            Get
                Return ResourceManager.GetString("sSetABestFitDisplayRangeToTheTiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSettings() As String
            Get
                Return ResourceManager.GetString("sSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSettingsInfo() As String
            Get
                Return ResourceManager.GetString("sSettingsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShadow() As String
            Get
                Return ResourceManager.GetString("sShadow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShadowInfo() As String
            Get
                Return ResourceManager.GetString("sShadowInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShowInfo() As String
            Get
                Return ResourceManager.GetString("sShowInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShowInfoInfo() As String
            Get
                Return ResourceManager.GetString("sShowInfoInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSnapToEdge() As String
            Get
                Return ResourceManager.GetString("sSnapToEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSnapToEdgeInfo() As String
            Get
                Return ResourceManager.GetString("sSnapToEdgeInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStitching() As String
            Get
                Return ResourceManager.GetString("sStitching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStitchingOrder() As String
            Get
                Return ResourceManager.GetString("sStitchingOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStitchingOrderInfo() As String
            Get
                Return ResourceManager.GetString("sStitchingOrderInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTiled() As String
            Get
                Return ResourceManager.GetString("sTiled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTilingView() As String
            Get
                Return ResourceManager.GetString("sTilingView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTilingViewDocument() As String
            Get
                Return ResourceManager.GetString("sTilingViewDocument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTooLargeFormat() As String
            Get
                Return ResourceManager.GetString("sTooLargeFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTransparency() As String
            Get
                Return ResourceManager.GetString("sTransparency", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTransparencyInfo() As String
            Get
                Return ResourceManager.GetString("sTransparencyInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUniformOverlaps() As String
            Get
                Return ResourceManager.GetString("sUniformOverlaps", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUniformOverlapsInfo() As String
            Get
                Return ResourceManager.GetString("sUniformOverlapsInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sXYFormat() As String
            Get
                Return ResourceManager.GetString("sXYFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sZFormat() As String
            Get
                Return ResourceManager.GetString("sZFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sZOrder() As String
            Get
                Return ResourceManager.GetString("sZOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sZOrderInfo() As String
            Get
                Return ResourceManager.GetString("sZOrderInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TileNormalize_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TileNormalize_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UseSelectedTileForShadingCorrection() As String
            Get
                Return ResourceManager.GetString("UseSelectedTileForShadingCorrection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UseTheAverageOfAllTilesForShadingCorrection() As String
            Get
                Return ResourceManager.GetString("UseTheAverageOfAllTilesForShadingCorrection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wizard_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wizard_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
