Option Strict On
Option Explicit On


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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuavoFen.AddIns.Microscopy.AutomationConfiguration.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property camera_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("camera_16", resourceCulture)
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
        Friend ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lens_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lens_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Line_average_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Line_average_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Manual128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Manual128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Manual32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Manual32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Micrometer128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Micrometer128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Micrometer32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Micrometer32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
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
        Friend ReadOnly Property Pencil_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pencil_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Predictive128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Predictive128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Predictive32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Predictive32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ribbon() As String
            Get
                Return ResourceManager.GetString("Ribbon", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ruler_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ruler_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sAcquisitionConfiguration() As String
            Get
                Return ResourceManager.GetString("sAcquisitionConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalCaptMeasurePrompt() As String
            Get
                Return ResourceManager.GetString("sCalCaptMeasurePrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalCaptMicrometerPrompt() As String
            Get
                Return ResourceManager.GetString("sCalCaptMicrometerPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalCaptStageMovementPrompt() As String
            Get
                Return ResourceManager.GetString("sCalCaptStageMovementPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalCaptTitleMeas() As String
            Get
                Return ResourceManager.GetString("sCalCaptTitleMeas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalCaptTitleMicro() As String
            Get
                Return ResourceManager.GetString("sCalCaptTitleMicro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalCaptTitleStage() As String
            Get
                Return ResourceManager.GetString("sCalCaptTitleStage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataMeasure() As String
            Get
                Return ResourceManager.GetString("sCalDataMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataMicrometer() As String
            Get
                Return ResourceManager.GetString("sCalDataMicrometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataPredictive() As String
            Get
                Return ResourceManager.GetString("sCalDataPredictive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataPredictiveEnter() As String
            Get
                Return ResourceManager.GetString("sCalDataPredictiveEnter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataPredictiveFound() As String
            Get
                Return ResourceManager.GetString("sCalDataPredictiveFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataPredictiveTitle() As String
            Get
                Return ResourceManager.GetString("sCalDataPredictiveTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalDataTitle() As String
            Get
                Return ResourceManager.GetString("sCalDataTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalibrationDerivedFmt() As String
            Get
                Return ResourceManager.GetString("sCalibrationDerivedFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalibrationReviewFmt() As String
            Get
                Return ResourceManager.GetString("sCalibrationReviewFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalibrations() As String
            Get
                Return ResourceManager.GetString("sCalibrations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalibrationsDerivedFmt() As String
            Get
                Return ResourceManager.GetString("sCalibrationsDerivedFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalibrationsFmt() As String
            Get
                Return ResourceManager.GetString("sCalibrationsFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalIntroMeasure() As String
            Get
                Return ResourceManager.GetString("sCalIntroMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalIntroMicrometer() As String
            Get
                Return ResourceManager.GetString("sCalIntroMicrometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalIntroPredictive() As String
            Get
                Return ResourceManager.GetString("sCalIntroPredictive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalIntroSelectLens() As String
            Get
                Return ResourceManager.GetString("sCalIntroSelectLens", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalIntroSelectLenses() As String
            Get
                Return ResourceManager.GetString("sCalIntroSelectLenses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalIntroStageMovement() As String
            Get
                Return ResourceManager.GetString("sCalIntroStageMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasCaliper() As String
            Get
                Return ResourceManager.GetString("sCalMeasCaliper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasCaliperTooltip() As String
            Get
                Return ResourceManager.GetString("sCalMeasCaliperTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasCount() As String
            Get
                Return ResourceManager.GetString("sCalMeasCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasCountSelect() As String
            Get
                Return ResourceManager.GetString("sCalMeasCountSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasCountTooltip() As String
            Get
                Return ResourceManager.GetString("sCalMeasCountTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasManual() As String
            Get
                Return ResourceManager.GetString("sCalMeasManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasManualTooltip() As String
            Get
                Return ResourceManager.GetString("sCalMeasManualTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMeasTitle() As String
            Get
                Return ResourceManager.GetString("sCalMeasTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMethodMeasure() As String
            Get
                Return ResourceManager.GetString("sCalMethodMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMethodMicrometer() As String
            Get
                Return ResourceManager.GetString("sCalMethodMicrometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMethodPredictive() As String
            Get
                Return ResourceManager.GetString("sCalMethodPredictive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMethods() As String
            Get
                Return ResourceManager.GetString("sCalMethods", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMethodsDesc() As String
            Get
                Return ResourceManager.GetString("sCalMethodsDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMethodStageMovement() As String
            Get
                Return ResourceManager.GetString("sCalMethodStageMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalMicrometerError() As String
            Get
                Return ResourceManager.GetString("sCalMicrometerError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalPrevMeasure() As String
            Get
                Return ResourceManager.GetString("sCalPrevMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalPrevMicro() As String
            Get
                Return ResourceManager.GetString("sCalPrevMicro", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalPrevStageMovement() As String
            Get
                Return ResourceManager.GetString("sCalPrevStageMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalRef() As String
            Get
                Return ResourceManager.GetString("sCalRef", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalTitleMeasure() As String
            Get
                Return ResourceManager.GetString("sCalTitleMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalTitleMicrometer() As String
            Get
                Return ResourceManager.GetString("sCalTitleMicrometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalTitlePredictive() As String
            Get
                Return ResourceManager.GetString("sCalTitlePredictive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCalTitleStageMovement() As String
            Get
                Return ResourceManager.GetString("sCalTitleStageMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCameras() As String
            Get
                Return ResourceManager.GetString("sCameras", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCamerasFmt() As String
            Get
                Return ResourceManager.GetString("sCamerasFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCancelRecording() As String
            Get
                Return ResourceManager.GetString("sCancelRecording", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sClose() As String
            Get
                Return ResourceManager.GetString("sClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sConnectionOptions() As String
            Get
                Return ResourceManager.GetString("sConnectionOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sConnectionOptionsFmt() As String
            Get
                Return ResourceManager.GetString("sConnectionOptionsFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDerivedFromNameFmt() As String
            Get
                Return ResourceManager.GetString("sDerivedFromNameFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sEst() As String
            Get
                Return ResourceManager.GetString("sEst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFeatureSize() As String
            Get
                Return ResourceManager.GetString("sFeatureSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFinish() As String
            Get
                Return ResourceManager.GetString("sFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGenerateCalibrations() As String
            Get
                Return ResourceManager.GetString("sGenerateCalibrations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGenerateCalibrationsDesc() As String
            Get
                Return ResourceManager.GetString("sGenerateCalibrationsDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGenerateCalibrationsDisabled() As String
            Get
                Return ResourceManager.GetString("sGenerateCalibrationsDisabled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sInitializeHardware() As String
            Get
                Return ResourceManager.GetString("sInitializeHardware", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sIsController() As String
            Get
                Return ResourceManager.GetString("sIsController", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLenses() As String
            Get
                Return ResourceManager.GetString("sLenses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLensesFmt() As String
            Get
                Return ResourceManager.GetString("sLensesFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLineSpacing() As String
            Get
                Return ResourceManager.GetString("sLineSpacing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sMicroscopyHardware() As String
            Get
                Return ResourceManager.GetString("sMicroscopyHardware", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Snap_line_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Snap_line_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Snap_line_48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Snap_line_48", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sNoCameras() As String
            Get
                Return ResourceManager.GetString("sNoCameras", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNone() As String
            Get
                Return ResourceManager.GetString("sNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPixelSize() As String
            Get
                Return ResourceManager.GetString("sPixelSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPredictiveCals() As String
            Get
                Return ResourceManager.GetString("sPredictiveCals", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sReference() As String
            Get
                Return ResourceManager.GetString("sReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectCalibrationMethod() As String
            Get
                Return ResourceManager.GetString("sSelectCalibrationMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectCameras() As String
            Get
                Return ResourceManager.GetString("sSelectCameras", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectCamerasDesc() As String
            Get
                Return ResourceManager.GetString("sSelectCamerasDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectHardware() As String
            Get
                Return ResourceManager.GetString("sSelectHardware", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectHardwareDesc() As String
            Get
                Return ResourceManager.GetString("sSelectHardwareDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectLenses() As String
            Get
                Return ResourceManager.GetString("sSelectLenses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectLensesDesc() As String
            Get
                Return ResourceManager.GetString("sSelectLensesDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSelectLensesDisabled() As String
            Get
                Return ResourceManager.GetString("sSelectLensesDisabled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSetHardwareOptions() As String
            Get
                Return ResourceManager.GetString("sSetHardwareOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSetHardwareOptionsDesc() As String
            Get
                Return ResourceManager.GetString("sSetHardwareOptionsDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSetHardwareOptionsDisabled() As String
            Get
                Return ResourceManager.GetString("sSetHardwareOptionsDisabled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStartPreview() As String
            Get
                Return ResourceManager.GetString("sStartPreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStopPreview() As String
            Get
                Return ResourceManager.GetString("sStopPreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSummary() As String
            Get
                Return ResourceManager.GetString("sSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSummaryDesc() As String
            Get
                Return ResourceManager.GetString("sSummaryDesc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StageMovement128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StageMovement128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StageMovement32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StageMovement32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sUnableToCalibrate() As String
            Get
                Return ResourceManager.GetString("sUnableToCalibrate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnableToControl() As String
            Get
                Return ResourceManager.GetString("sUnableToControl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnableToInitialize() As String
            Get
                Return ResourceManager.GetString("sUnableToInitialize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitCentimeter() As String
            Get
                Return ResourceManager.GetString("sUnitCentimeter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitFoot() As String
            Get
                Return ResourceManager.GetString("sUnitFoot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitInch() As String
            Get
                Return ResourceManager.GetString("sUnitInch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitKilometer() As String
            Get
                Return ResourceManager.GetString("sUnitKilometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitMeter() As String
            Get
                Return ResourceManager.GetString("sUnitMeter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitMicrometer() As String
            Get
                Return ResourceManager.GetString("sUnitMicrometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitMil() As String
            Get
                Return ResourceManager.GetString("sUnitMil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitMile() As String
            Get
                Return ResourceManager.GetString("sUnitMile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitMillimeter() As String
            Get
                Return ResourceManager.GetString("sUnitMillimeter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitNanometer() As String
            Get
                Return ResourceManager.GetString("sUnitNanometer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnitYard() As String
            Get
                Return ResourceManager.GetString("sUnitYard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUnknown() As String
            Get
                Return ResourceManager.GetString("sUnknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWelcome() As String
            Get
                Return ResourceManager.GetString("sWelcome", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWelcomeDesc() As String
            Get
                Return ResourceManager.GetString("sWelcomeDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWelcomeTip() As String
            Get
                Return ResourceManager.GetString("sWelcomeTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sXYZObj() As String
            Get
                Return ResourceManager.GetString("sXYZObj", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property wizard_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("wizard_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
