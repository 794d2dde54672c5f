'------------------------------------------------------------------------------
' The strongly typed resources of the add-in (My.Resources): one property a resource of
' My Project/Resources.resx, embedded as QuavoFen.Addins.Measurements.Resources.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("QuavoFen.Addins.Measurements.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property QuavoFen_Addins_Measurements() As String
            Get
                Return ResourceManager.GetString("QuavoFen_Addins_Measurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AClassificationRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("AClassificationRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AColorRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("AColorRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AHistogramOrPixelCountingBasedMeasurement() As String
            Get
                Return ResourceManager.GetString("AHistogramOrPixelCountingBasedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ATextureRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("ATextureRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AVersionOfMinimumVarianceMethodWithABiasTo() As String
            Get
                Return ResourceManager.GetString("AVersionOfMinimumVarianceMethodWithABiasTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Active() As String
            Get
                Return ResourceManager.GetString("Active", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AllCategories() As String
            Get
                Return ResourceManager.GetString("AllCategories", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AllTypes() As String
            Get
                Return ResourceManager.GetString("AllTypes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Angle() As String
            Get
                Return ResourceManager.GetString("Angle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Angle1() As String
            Get
                Return ResourceManager.GetString("Angle1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AngleBetweenLines() As String
            Get
                Return ResourceManager.GetString("AngleBetweenLines", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AngleMeasurements() As String
            Get
                Return ResourceManager.GetString("AngleMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AngleResult() As String
            Get
                Return ResourceManager.GetString("AngleResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoClassificationCannotBeDoneIfTheNumberO() As String
            Get
                Return ResourceManager.GetString("AutoClassificationCannotBeDoneIfTheNumberO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoThresholdBiasMethod() As String
            Get
                Return ResourceManager.GetString("AutoThresholdBiasMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoThresholdMethodIs() As String
            Get
                Return ResourceManager.GetString("AutoThresholdMethodIs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AvailableInAsOneOfTheManualMeasurements() As String
            Get
                Return ResourceManager.GetString("AvailableInAsOneOfTheManualMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Average() As String
            Get
                Return ResourceManager.GetString("Average", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Basic() As String
            Get
                Return ResourceManager.GetString("Basic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BasicMeasurement() As String
            Get
                Return ResourceManager.GetString("BasicMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFit() As String
            Get
                Return ResourceManager.GetString("BestFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFitArc() As String
            Get
                Return ResourceManager.GetString("BestFitArc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFitCircle() As String
            Get
                Return ResourceManager.GetString("BestFitCircle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFitLine() As String
            Get
                Return ResourceManager.GetString("BestFitLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFitMax() As String
            Get
                Return ResourceManager.GetString("BestFitMax", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFitMeasurements() As String
            Get
                Return ResourceManager.GetString("BestFitMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BestFitMin() As String
            Get
                Return ResourceManager.GetString("BestFitMin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Bias() As String
            Get
                Return ResourceManager.GetString("Bias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Bin() As String
            Get
                Return ResourceManager.GetString("Bin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomLeft() As String
            Get
                Return ResourceManager.GetString("BottomLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomLeftOutside() As String
            Get
                Return ResourceManager.GetString("BottomLeftOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomRight() As String
            Get
                Return ResourceManager.GetString("BottomRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomRightOutside() As String
            Get
                Return ResourceManager.GetString("BottomRightOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalibratedByFeature() As String
            Get
                Return ResourceManager.GetString("CalibratedByFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Categories() As String
            Get
                Return ResourceManager.GetString("Categories", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Center() As String
            Get
                Return ResourceManager.GetString("Center", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CenterObjectPoint() As String
            Get
                Return ResourceManager.GetString("CenterObjectPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Circle() As String
            Get
                Return ResourceManager.GetString("Circle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ClassInd() As String
            Get
                Return ResourceManager.GetString("ClassInd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ClassName() As String
            Get
                Return ResourceManager.GetString("ClassName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ClassX0IsEmptyPleaseSelectReferenceObjects() As String
            Get
                Return ResourceManager.GetString("ClassX0IsEmptyPleaseSelectReferenceObjects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Classified() As String
            Get
                Return ResourceManager.GetString("Classified", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CloseSelected() As String
            Get
                Return ResourceManager.GetString("CloseSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Collect() As String
            Get
                Return ResourceManager.GetString("Collect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Color() As String
            Get
                Return ResourceManager.GetString("Color", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Count() As String
            Get
                Return ResourceManager.GetString("Count", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CountSizeAndManualMeasurementsData() As String
            Get
                Return ResourceManager.GetString("CountSizeAndManualMeasurementsData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CreatingSortedObjectsImage() As String
            Get
                Return ResourceManager.GetString("CreatingSortedObjectsImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CreatingSubFeatures() As String
            Get
                Return ResourceManager.GetString("CreatingSubFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Custom2() As String
            Get
                Return ResourceManager.GetString("Custom2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Custom2Measurements() As String
            Get
                Return ResourceManager.GetString("Custom2Measurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Data() As String
            Get
                Return ResourceManager.GetString("Data", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteSelected() As String
            Get
                Return ResourceManager.GetString("DeleteSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeletingSelectedFeaturesOnImagesWithLargeN() As String
            Get
                Return ResourceManager.GetString("DeletingSelectedFeaturesOnImagesWithLargeN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Density() As String
            Get
                Return ResourceManager.GetString("Density", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DerivedMeasurements() As String
            Get
                Return ResourceManager.GetString("DerivedMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DistanceBetweenCenters() As String
            Get
                Return ResourceManager.GetString("DistanceBetweenCenters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ellipse() As String
            Get
                Return ResourceManager.GetString("Ellipse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnablesDisablesTheMeasurementToBeUsedAsFil() As String
            Get
                Return ResourceManager.GetString("EnablesDisablesTheMeasurementToBeUsedAsFil", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Feature() As String
            Get
                Return ResourceManager.GetString("Feature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureName() As String
            Get
                Return ResourceManager.GetString("FeatureName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("FeatureShapeRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureType() As String
            Get
                Return ResourceManager.GetString("FeatureType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilledOutlinesOpacity() As String
            Get
                Return ResourceManager.GetString("FilledOutlinesOpacity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FillingDataColumn() As String
            Get
                Return ResourceManager.GetString("FillingDataColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FirstObjectPoint() As String
            Get
                Return ResourceManager.GetString("FirstObjectPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FirstPoint() As String
            Get
                Return ResourceManager.GetString("FirstPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FirstPointOutside() As String
            Get
                Return ResourceManager.GetString("FirstPointOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GrowSelected() As String
            Get
                Return ResourceManager.GetString("GrowSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Histogram() As String
            Get
                Return ResourceManager.GetString("Histogram", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Histogram1() As String
            Get
                Return ResourceManager.GetString("Histogram1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HistogramMeasurements() As String
            Get
                Return ResourceManager.GetString("HistogramMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Holes() As String
            Get
                Return ResourceManager.GetString("Holes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Housekeeping() As String
            Get
                Return ResourceManager.GetString("Housekeeping", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HousekeepingMeasurement() As String
            Get
                Return ResourceManager.GetString("HousekeepingMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImageProPlus() As String
            Get
                Return ResourceManager.GetString("ImageProPlus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IncludingBiasOfX1AsX0StandardDeviation() As String
            Get
                Return ResourceManager.GetString("IncludingBiasOfX1AsX0StandardDeviation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvalidClassificationRecipe() As String
            Get
                Return ResourceManager.GetString("InvalidClassificationRecipe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LastObjectPoint() As String
            Get
                Return ResourceManager.GetString("LastObjectPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LastPoint() As String
            Get
                Return ResourceManager.GetString("LastPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LastPointOutside() As String
            Get
                Return ResourceManager.GetString("LastPointOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LearningClassificationFiles() As String
            Get
                Return ResourceManager.GetString("LearningClassificationFiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Line() As String
            Get
                Return ResourceManager.GetString("Line", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineMeasurements() As String
            Get
                Return ResourceManager.GetString("LineMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Lines() As String
            Get
                Return ResourceManager.GetString("Lines", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LockObjects() As String
            Get
                Return ResourceManager.GetString("LockObjects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Luminance() As String
            Get
                Return ResourceManager.GetString("Luminance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LuminanceRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("LuminanceRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MCBfMin() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MCBfMin", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ManualMeasure() As String
            Get
                Return ResourceManager.GetString("ManualMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManualTag() As String
            Get
                Return ResourceManager.GetString("ManualTag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Marker() As String
            Get
                Return ResourceManager.GetString("Marker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Max() As String
            Get
                Return ResourceManager.GetString("Max", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Maximum() As String
            Get
                Return ResourceManager.GetString("Maximum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaximumDistance() As String
            Get
                Return ResourceManager.GetString("MaximumDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property McAnAngle() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnAngle", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McAnCenterX() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnCenterX", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McAnCenterY() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnCenterY", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McAnRadius() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnRadius", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McAnyClassName() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnyClassName", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McAnyParentName() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnyParentName", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McBfMax() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McBfMax", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McBfMean() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McBfMean", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McBfRMSE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McBfRMSE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McNoImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McNoImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McRgnPercentArea() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McRgnPercentArea", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mean() As String
            Get
                Return ResourceManager.GetString("Mean", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementClassStats() As String
            Get
                Return ResourceManager.GetString("MeasurementClassStats", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementFiltersApplied() As String
            Get
                Return ResourceManager.GetString("MeasurementFiltersApplied", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementIgnoresHoles() As String
            Get
                Return ResourceManager.GetString("MeasurementIgnoresHoles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementRelatingToAReferenceFeature() As String
            Get
                Return ResourceManager.GetString("MeasurementRelatingToAReferenceFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementStats() As String
            Get
                Return ResourceManager.GetString("MeasurementStats", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Measurements() As String
            Get
                Return ResourceManager.GetString("Measurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementsMerged() As String
            Get
                Return ResourceManager.GetString("MeasurementsMerged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Median() As String
            Get
                Return ResourceManager.GetString("Median", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Min() As String
            Get
                Return ResourceManager.GetString("Min", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinVariance() As String
            Get
                Return ResourceManager.GetString("MinVariance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Minimum() As String
            Get
                Return ResourceManager.GetString("Minimum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinimumDistance() As String
            Get
                Return ResourceManager.GetString("MinimumDistance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Mode() As String
            Get
                Return ResourceManager.GetString("Mode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Nesting() As String
            Get
                Return ResourceManager.GetString("Nesting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NestingRelationshipMeasurement() As String
            Get
                Return ResourceManager.GetString("NestingRelationshipMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoClassesAreDefinedPleaseAddClassification() As String
            Get
                Return ResourceManager.GetString("NoClassesAreDefinedPleaseAddClassification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoLimit() As String
            Get
                Return ResourceManager.GetString("NoLimit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoMeasurementsAreSelectedPleaseAddSomeClas() As String
            Get
                Return ResourceManager.GetString("NoMeasurementsAreSelectedPleaseAddSomeClas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoObjectsAreSelectedPleaseSelect2OrMoreObj() As String
            Get
                Return ResourceManager.GetString("NoObjectsAreSelectedPleaseSelect2OrMoreObj", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoObjectsAreSelectedPleaseSelectSomeObjectsThatYouWantToUseAsReferenceAndClickTheButtonAgain() As String
            Get
                Return ResourceManager.GetString("NoObjectsAreSelectedPleaseSelectSomeObjectsThatYouWantToUseAsReferenceAndClickTheButtonAgain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ObjectView() As String
            Get
                Return ResourceManager.GetString("ObjectView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Objects() As String
            Get
                Return ResourceManager.GetString("Objects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ObjectsInRange() As String
            Get
                Return ResourceManager.GetString("ObjectsInRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenSelected() As String
            Get
                Return ResourceManager.GetString("OpenSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpticalDensityRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("OpticalDensityRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OutOfRange() As String
            Get
                Return ResourceManager.GetString("OutOfRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PitchWithLine() As String
            Get
                Return ResourceManager.GetString("PitchWithLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PleaseSelectReferenceObjectsForTheGivenCla() As String
            Get
                Return ResourceManager.GetString("PleaseSelectReferenceObjectsForTheGivenCla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PointMeasurements() As String
            Get
                Return ResourceManager.GetString("PointMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PointToPointLine() As String
            Get
                Return ResourceManager.GetString("PointToPointLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Points() As String
            Get
                Return ResourceManager.GetString("Points", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Polygon() As String
            Get
                Return ResourceManager.GetString("Polygon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonalLine() As String
            Get
                Return ResourceManager.GetString("PolygonalLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Polyline() As String
            Get
                Return ResourceManager.GetString("Polyline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Position() As String
            Get
                Return ResourceManager.GetString("Position", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PositionRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("PositionRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Rectangle() As String
            Get
                Return ResourceManager.GetString("Rectangle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Reference() As String
            Get
                Return ResourceManager.GetString("Reference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RegionMeasurements() As String
            Get
                Return ResourceManager.GetString("RegionMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Regions() As String
            Get
                Return ResourceManager.GetString("Regions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectObjects() As String
            Get
                Return ResourceManager.GetString("SelectObjects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectReference() As String
            Get
                Return ResourceManager.GetString("SelectReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SendToDefaultReportDescription() As String
            Get
                Return ResourceManager.GetString("SendToDefaultReportDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Shape() As String
            Get
                Return ResourceManager.GetString("Shape", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShrinkSelected() As String
            Get
                Return ResourceManager.GetString("ShrinkSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SizeRelatedMeasurement() As String
            Get
                Return ResourceManager.GetString("SizeRelatedMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SomeMarkerOrLandmarkMeasurement() As String
            Get
                Return ResourceManager.GetString("SomeMarkerOrLandmarkMeasurement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Sorted() As String
            Get
                Return ResourceManager.GetString("Sorted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SplitObjects() As String
            Get
                Return ResourceManager.GetString("SplitObjects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StdDev() As String
            Get
                Return ResourceManager.GetString("StdDev", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Sum() As String
            Get
                Return ResourceManager.GetString("Sum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Texture() As String
            Get
                Return ResourceManager.GetString("Texture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheBiasIsAppliedToAutomaticBrightDarkSegme() As String
            Get
                Return ResourceManager.GetString("TheBiasIsAppliedToAutomaticBrightDarkSegme", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheMeasurementIsAUserDefinedOne() As String
            Get
                Return ResourceManager.GetString("TheMeasurementIsAUserDefinedOne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheMeasurementIsOnlyRelevantForLinesWithMo() As String
            Get
                Return ResourceManager.GetString("TheMeasurementIsOnlyRelevantForLinesWithMo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheMeasurementResultsAreAnglesHaveUnitsOfD() As String
            Get
                Return ResourceManager.GetString("TheMeasurementResultsAreAnglesHaveUnitsOfD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheMeasurementResultsDoNotUseTheSpatialCal() As String
            Get
                Return ResourceManager.GetString("TheMeasurementResultsDoNotUseTheSpatialCal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheRatioOfBetweenPhaseToTotalVariancesMini() As String
            Get
                Return ResourceManager.GetString("TheRatioOfBetweenPhaseToTotalVariancesMini", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThresholdBiasAsX0OfX1IsX2() As String
            Get
                Return ResourceManager.GetString("ThresholdBiasAsX0OfX1IsX2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThresholdIsTheX0ValueOfImageHistogram() As String
            Get
                Return ResourceManager.GetString("ThresholdIsTheX0ValueOfImageHistogram", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThresholdRange() As String
            Get
                Return ResourceManager.GetString("ThresholdRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToggleSelectionOfAllMeasurements() As String
            Get
                Return ResourceManager.GetString("ToggleSelectionOfAllMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TooManyObjects() As String
            Get
                Return ResourceManager.GetString("TooManyObjects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TopLeft() As String
            Get
                Return ResourceManager.GetString("TopLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TopLeftOutside() As String
            Get
                Return ResourceManager.GetString("TopLeftOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TopRight() As String
            Get
                Return ResourceManager.GetString("TopRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TopRightOutside() As String
            Get
                Return ResourceManager.GetString("TopRightOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TrackMeasurements() As String
            Get
                Return ResourceManager.GetString("TrackMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tracking() As String
            Get
                Return ResourceManager.GetString("Tracking", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UncalibratedResult() As String
            Get
                Return ResourceManager.GetString("UncalibratedResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnlockLockFeaturesCreatedByMagicWandAndEna() As String
            Get
                Return ResourceManager.GetString("UnlockLockFeaturesCreatedByMagicWandAndEna", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnlockObjects() As String
            Get
                Return ResourceManager.GetString("UnlockObjects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdatingDataTable() As String
            Get
                Return ResourceManager.GetString("UpdatingDataTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UseBiasToSegmentObjectsAboveOrBelowTheBack() As String
            Get
                Return ResourceManager.GetString("UseBiasToSegmentObjectsAboveOrBelowTheBack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UserDefined() As String
            Get
                Return ResourceManager.GetString("UserDefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Weight() As String
            Get
                Return ResourceManager.GetString("Weight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _sModule() As String
            Get
                Return ResourceManager.GetString("_sModule", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descSnalCircle() As String
            Get
                Return ResourceManager.GetString("descSnalCircle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descSnapAny() As String
            Get
                Return ResourceManager.GetString("descSnapAny", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descSnapLineEdge() As String
            Get
                Return ResourceManager.GetString("descSnapLineEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descSnapLineEnds() As String
            Get
                Return ResourceManager.GetString("descSnapLineEnds", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descSnapStraight() As String
            Get
                Return ResourceManager.GetString("descSnapStraight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descSnapWholeLine() As String
            Get
                Return ResourceManager.GetString("descSnapWholeLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property descrSnapNone() As String
            Get
                Return ResourceManager.GetString("descrSnapNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAngle() As String
            Get
                Return ResourceManager.GetString("sAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBFArc() As String
            Get
                Return ResourceManager.GetString("sBFArc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBFCircle() As String
            Get
                Return ResourceManager.GetString("sBFCircle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sBFLine() As String
            Get
                Return ResourceManager.GetString("sBFLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sClass() As String
            Get
                Return ResourceManager.GetString("sClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sClassEmpty() As String
            Get
                Return ResourceManager.GetString("sClassEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sClassExists() As String
            Get
                Return ResourceManager.GetString("sClassExists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sConvertToPoly() As String
            Get
                Return ResourceManager.GetString("sConvertToPoly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sCount() As String
            Get
                Return ResourceManager.GetString("sCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDataTable() As String
            Get
                Return ResourceManager.GetString("sDataTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sFiltersDescr() As String
            Get
                Return ResourceManager.GetString("sFiltersDescr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sInvalidClassName() As String
            Get
                Return ResourceManager.GetString("sInvalidClassName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLabelType() As String
            Get
                Return ResourceManager.GetString("sLabelType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLine() As String
            Get
                Return ResourceManager.GetString("sLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sMeasurementOptions() As String
            Get
                Return ResourceManager.GetString("sMeasurementOptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sMeasurementsList() As String
            Get
                Return ResourceManager.GetString("sMeasurementsList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sMinMax1() As String
            Get
                Return ResourceManager.GetString("sMinMax1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sMinMax2() As String
            Get
                Return ResourceManager.GetString("sMinMax2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNone() As String
            Get
                Return ResourceManager.GetString("sNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sObjectFilters() As String
            Get
                Return ResourceManager.GetString("sObjectFilters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPoint() As String
            Get
                Return ResourceManager.GetString("sPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sRegion() As String
            Get
                Return ResourceManager.GetString("sRegion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sSetAsLabels() As String
            Get
                Return ResourceManager.GetString("sSetAsLabels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShow() As String
            Get
                Return ResourceManager.GetString("sShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sToggle() As String
            Get
                Return ResourceManager.GetString("sToggle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sVoronoi() As String
            Get
                Return ResourceManager.GetString("sVoronoi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWatershedOn() As String
            Get
                Return ResourceManager.GetString("sWatershedOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Angle_0_360_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Angle_0_360_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Angle_180_180_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Angle_180_180_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Angle__180_180_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Angle__180_180_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Arrow_Up_Down_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Arrow_Up_Down_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BaseLine() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BaseLine", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_E() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_E", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_EW() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_EW", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_N() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_N", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_NE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_NE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_NS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_NS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_NW() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_NW", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_S() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_S", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_SE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_SE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_SW() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_SW", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_W() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_W", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_all() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_all", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Borders_none() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Borders_none", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CircleRad3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CircleRad3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CircleRect4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CircleRect4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Class_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Class_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Class_auto_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Class_auto_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Class_learn_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Class_learn_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Class_single_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Class_single_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ColorPicker_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ColorPicker_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Connections_4_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Connections_4_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Connections_8_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Connections_8_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Convex_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Convex_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CountMask_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CountMask_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CountSize_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CountSize_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Count_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Count_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Count_AllFrames_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Count_AllFrames_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ellipse_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Ellipse_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Excel_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excel_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Filters2D_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Filters2D_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Grouping_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Grouping_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Grow_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Grow_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IncrDist_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IncrDist_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Label() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Label", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Line_Vector_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Line_Vector_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Line_average_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Line_average_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Line_extreme_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Line_extreme_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Line_longest_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Line_longest_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogX_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogX_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogY_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogY_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMAngle_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMAngle_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMBFArc_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMBFArc_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMBFCircle_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMBFCircle_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMBFLine_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMBFLine_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMCentDist_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMCentDist_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMCircle_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMCircle_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMCtrPoint_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMCtrPoint_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMFirstPoint_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMFirstPoint_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMLLAngle_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMLLAngle_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMLastPoint_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMLastPoint_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMLine_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMLine_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMMaxDist_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMMaxDist_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMMinDist_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMMinDist_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMPPLine_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMPPLine_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMPitch_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMPitch_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMSelect_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMSelect_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MMTag_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MMTag_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property McAnyClass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("McAnyClass", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Meas_Polygon_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Meas_Polygon_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Meas_Polygon_AutoTracing_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Meas_Polygon_AutoTracing_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Meas_Polyline_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Meas_Polyline_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Meas_Polyline_AutoTracing_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Meas_Polyline_AutoTracing_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Meas_SelectAll_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Meas_SelectAll_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MorphoClose_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MorphoClose_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MorphoOpen_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MorphoOpen_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ObjectWindow_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ObjectWindow_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PointShapes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PointShapes", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Point_center_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Point_center_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Point_topleft_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Point_topleft_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Region_holes_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Region_holes_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Regions_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Regions_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Shrink_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Shrink_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_any_edge_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_any_edge_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_circle_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_circle_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_line_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_line_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_line_edge_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_line_edge_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_line_ends_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_line_ends_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_none_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_none_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Snap_straight_edge_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Snap_straight_edge_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SortObjects_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SortObjects_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ThresholdBright_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ThresholdBright_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ThresholdDark_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ThresholdDark_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ThresholdManual_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ThresholdManual_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UpUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UpUp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Voronoi_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Voronoi_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property addall_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("addall_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property back_321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("back_321", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property book_wand_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("book_wand_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property calculator_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("calculator_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property caliper_palette_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("caliper_palette_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property classcolor_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("classcolor_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_a_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_a_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property closeclose_a_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("closeclose_a_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property closeclose_a_321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("closeclose_a_321", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property column_chart_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("column_chart_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cursor_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cursor_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cut_end_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cut_end_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cut_start_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cut_start_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property earth_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("earth_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filters_set_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("filters_set_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property floppy_disk_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("floppy_disk_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property font_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("font_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gear_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gear_disk_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gear_disk_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gear_folder_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gear_folder_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gear_record_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gear_record_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property geometry_close_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("geometry_close_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property geometry_gear_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("geometry_gear_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property geometry_list_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("geometry_list_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property geometry_ok_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("geometry_ok_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property geometry_palette_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("geometry_palette_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property global_apply_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("global_apply_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property image_frames_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("image_frames_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property labels_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("labels_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property link_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("link_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lock_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lock_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mm_hide_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mm_hide_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mm_hide_sel_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mm_hide_sel_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mm_show_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mm_show_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mm_show_ovr_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mm_show_ovr_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mm_show_sel_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mm_show_sel_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mmbfcircle_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mmbfcircle_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mmcentdist_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mmcentdist_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mmellipse_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mmellipse_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mmline_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mmline_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mmrectangle_26() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mmrectangle_26", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mmselect_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mmselect_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property next_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property next_all_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next_all_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ok_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ok_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property palette_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("palette_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property palette_gear_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("palette_gear_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reload_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("reload_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property script_write_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("script_write_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property split_auto_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("split_auto_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property split_auto_all_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("split_auto_all_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property split_ok_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("split_ok_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property split_tool_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("split_tool_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property table_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("table_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property unlock_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("unlock_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wizard_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wizard_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
