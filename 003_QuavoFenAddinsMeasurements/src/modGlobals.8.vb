' Thresholds the image behind a regions, lines or points collection, post-processes the result,
' and optionally stores it as measurement data. ExecuteCount is the full path: it segments, fills
' holes, grows or shrinks, separates, converts shape, filters, cleans borders, then updates the
' counters and contents of McMMData and restores the AOI. ExecutePreviewCount repeats the
' segmentation and filtering on regions only, without touching measurement data. The order
' matters: every region step runs before any shape conversion, and the totals are taken before and
' after filtering. Smaller helpers resolve images from views or windows, map graphic objects to
' subfeatures, and cache licence and settings lookups.
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Framework.Utils
Imports QuavoFen.Addins.ThresholdTool
Imports System.ComponentModel
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Overlays
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Filters.Hough
Imports QuavoFen.IQL.Filters.Volume

Partial Module modGlobals

    ' cache information for faster performance

#Region "AutoCount"
    ''' <summary>
    ''' Thresholds and counts the features, optionally adding them as measurements.
    ''' </summary>
    ''' <param name="bAddAsMeasurements">allows to return the features but not add them to addin data (i.e. for pixel delineation)</param>
    ''' <returns>returns the feature that we measured.</returns>
    Public Function ExecuteCount(ByVal opt As McMMOptions, ByVal md As McMMData, ByVal ActiveRegions As McRegions, ByVal ActiveLines As McLines, ByVal ActivePoints As McPoints, ByVal efShape As McMMData.NewFeaturesShape, ByVal FindPhase As mcFindPhase, ByVal Interpretation As mcInterpretation, ByVal IntensityRange As Object, ByVal bAddAsMeasurements As Boolean, Optional bBackup As Boolean = True, Optional ByVal OffsetX As Long = 0, Optional ByVal OffsetY As Long = 0) As McFeatures
        Dim features As McFeatures
        ' The first non-null collection wins, in the order regions, lines, points. The later
        ' per-type blocks test the original arguments, not which collection was picked.
        features = IIf(ActiveRegions IsNot Nothing, ActiveRegions, IIf(ActiveLines IsNot Nothing, ActiveLines, ActivePoints))
        ' When all three collections are Nothing, the function returns at once and md is left
        ' unchanged.
        If features Is Nothing Then Return Nothing

        ' The indexed OptionFlags form writes only the bit named by the index. Here the bit is
        ' always switched on.
        features.OptionFlags(mcOptionFlags.moAutoPeakConvexityPawls) = mcOptionFlags.moAutoPeakConvexityPawls

        Dim outlines As McRegions = Nothing
        If md IsNot Nothing Then
            If opt.Segmentation.Accumulate Then
                If opt.Segmentation.UseObjectsAsOutlines Then
                    ' Outlines is non-null only in this branch, so a non-null value also means md
                    ' exists. It makes auto-thresholding ignore the ROI and triggers the AOI
                    ' restore at the end.
                    outlines = md.ConvertObjectsToROIs(True, Nothing, 0, 0)
                End If
            End If
        End If

        'do segmentation with threshold
        Dim itrigger As McThreshold = features.Threshold
        itrigger.AutoFindPhase = FindPhase

        ' An explicit intensity range is applied as given. Errors from setting it are swallowed,
        ' so Execute then runs with whatever range the threshold already held.
        If FindPhase = mcFindPhase.mcFindPhaseUseIntensityRange Then
            Try
                itrigger.Interpretation = Interpretation
                itrigger.IntensityRange(-1) = IntensityRange
            Catch ex As Exception
            End Try
        Else
            ' Otherwise the range comes from the histogram. The ROI is ignored when object
            ' outlines are in use or the option asks for it.
            ApplyThresholdAndBias(itrigger.Histogram, opt.Segmentation.AutoFindPhase, itrigger, opt, (outlines IsNot Nothing) Or opt.IgnoreROICalculatingAutoThresholds)
        End If

        If ActiveRegions IsNot Nothing Then
            itrigger.Smoothing = opt.Segmentation.Smoothing
        End If

        ' Index -1 reads and writes the whole flag word, so only the 8-neighbourhood bit changes
        ' and the other bits are kept.
        If opt.Segmentation.Is8Connected Then
            features.OptionFlags(-1) = features.OptionFlags(-1) Or mcOptionFlags.moNeighborHood8
        Else
            features.OptionFlags(-1) = features.OptionFlags(-1) And (Not mcOptionFlags.moNeighborHood8)
        End If
        features.OptionFlags(mcOptionFlags.moPixelTileOutlining) = IIf(opt.Segmentation.OutlinePixelTiles, mcOptionFlags.moPixelTileOutlining, 0)
        If ActiveLines IsNot Nothing Then
            Try
                ' For lines, the shape chooses how each mask blob becomes a line. Any shape not
                ' listed, including nfsDefault, uses the approximate boundary.
                Select Case efShape 'set the SetFromMask method according to what we want
                    Case McMMData.NewFeaturesShape.nfsLinesMajorAxis
                        features.SetFromMaskMethod = mcSetFromMaskMethod.mcSetFromMaskMajorAxis
                    Case McMMData.NewFeaturesShape.nfsLinesExtremeBoundary
                        features.SetFromMaskMethod = mcSetFromMaskMethod.mcSetFromMaskCalipersBoundary
                    Case Else
                        features.SetFromMaskMethod = mcSetFromMaskMethod.mcSetFromMaskApproximateBoundary
                End Select
            Catch ex As Exception
            End Try
        End If
        If ActivePoints IsNot Nothing Then
            Try
                Select Case efShape 'set the SetFromMask method according to what we need
                    ' For points, only nfsPointsTopLeft changes the method. Every other shape
                    ' keeps the method already set.
                    Case McMMData.NewFeaturesShape.nfsPointsTopLeft
                        features.SetFromMaskMethod = mcSetFromMaskMethod.mcSetFromMaskFirstPixel
                End Select
            Catch ex As Exception
            End Try
        End If
        If ActiveRegions IsNot Nothing Then
            ' Reset drops earlier features before the new threshold. moDontKeepBitmap stays set
            ' through fill, grow and shrink, and is cleared again before separation.
            ActiveRegions.Reset()
            ActiveRegions.OptionFlags(mcOptionFlags.moDontKeepBitmap) = mcOptionFlags.moDontKeepBitmap
        End If
        itrigger.Execute()

        If ActiveRegions IsNot Nothing AndAlso opt.Segmentation.FillHoles AndAlso md IsNot Nothing Then
            'fill holes
            ActiveRegions.FillHoles()
            ' DirectCast needs the image AOI to be McRegions. The holes of the AOI are masked off
            ' so that FillHoles does not fill areas the AOI excludes.
            Dim regIn = DirectCast(md.Image.Aoi, McRegions)    'we assume AOI is valid and image is active
            Dim holes As McRegions = regIn.Holes 'need to mask off the holes from the active region, else we will have a deadlock
            If holes.Count <> 0 Then
                ActiveRegions.MaskOff(holes)    'this works but is glitchy when you get to remove a hole.
            End If
        End If

        If ActiveRegions IsNot Nothing AndAlso opt.Segmentation.AutoGrowIncrement <> 0 Then
            ' A nonzero increment is passed to GrowOrShrinkRegions. CopyFrom writes the result
            ' back into ActiveRegions, which features refers to.
            Dim RegionsGrown = GrowOrShrinkRegions(opt.Segmentation.AutoGrowIncrement, opt, ActiveRegions, -1, opt.UseRestrictedGrow, False)

            ActiveRegions.CopyFrom(RegionsGrown)  'replace the content of active region
        End If

        If ActiveRegions IsNot Nothing Then
            ActiveRegions.OptionFlags(mcOptionFlags.moDontKeepBitmap) = 0
        End If

        ' Separation runs only for the default shape, because converted shapes are built from the
        ' regions later.
        If ActiveRegions IsNot Nothing AndAlso efShape = McMMData.NewFeaturesShape.nfsDefault AndAlso opt.AutoSeparation Then
            Dim regs = SeparateRegions(opt.AutoSeparationMethod, opt, ActiveRegions, -1)
            ActiveRegions.CopyFrom(regs)  'replace the content of active region
        End If

        ' do not change the order below, we must process and filter using regions/features
        '   but then convert to something else if necessary
        If md IsNot Nothing Then
            ' This total counts features before shape conversion, filtering and border cleanup.
            ' LastCountInRange is added after them, so 40 found with 12 removed adds 40 to the
            ' total and 28 to the in-range count.
            md.LastCountTotal += features.Count
        End If

        ' convert to different shape if necessary
        If efShape <> McMMData.NewFeaturesShape.nfsDefault Then
            ' Each conversion replaces features with a new collection, while ActiveRegions keeps
            ' the thresholded regions. Only the convex hull step skips empty input and swallows
            ' errors.
            If efShape = McMMData.NewFeaturesShape.nfsConvexHull Then
                Try
                    If features.Count > 0 Then
                        Dim newRegion As McRegions = features.mrRgnConvexHullAsRegions.value
                        features = newRegion
                    End If
                Catch ex As Exception
                End Try
            End If

            If efShape = McMMData.NewFeaturesShape.nfsEllipse Then
                Dim newRegion As McRegions = features.mrRgnEquivEllipseAsRegions.value
                features = newRegion
            End If

            If efShape = McMMData.NewFeaturesShape.nfsHoles Then
                Dim newRegion As McRegions = features.mrRgnHolesAsRegions.value
                features = newRegion
            End If

            ' Vectorizing needs md's image. Without md, or if vectorizing fails, features stays as
            ' the regions.
            If efShape = McMMData.NewFeaturesShape.nfsVectors Then
                Dim newLines As McLines = Nothing
                If md IsNot Nothing Then
                    If VectorizeRegions(features, md.Image, newLines) Then
                        features = newLines
                    End If
                End If
            End If
        End If

        features.Measures.Unselect(True)

        If opt.Segmentation.ApplyFilters And opt.Segmentation.FilterRanges.Count > 0 Then
            'get right image for the filtering
            Dim SrcIm As McImage = Nothing
            ' Filters are measured against md's image when there is one, otherwise against the
            ' image behind the features' masked data access.
            If md IsNot Nothing Then
                SrcIm = md.Image
            Else
                Try
                    Dim RgnAccess = features.AccessMaskedImageData
                    If RgnAccess IsNot Nothing Then
                        SrcIm = RgnAccess.AccessedImage
                    End If
                Catch ex As Exception
                End Try
            End If

            'now filter
            ApplyFiltersToFeatures(features, opt, SrcIm, Nothing, OffsetX, OffsetY)
        End If

        ' clean up borders and noise within the image AOI if there is one
        Dim rgnAcc As McRegionAccess = Nothing
        ' A failed access leaves rgnAcc at Nothing, so cleanup then falls back to the whole image.
        Try
            rgnAcc = features.AccessMaskedImageData()
        Catch ex As Exception
        End Try
        ' Border and noise cleanup is confined to the accessed image's AOI only when that AOI
        ' holds at least one region.
        If rgnAcc IsNot Nothing AndAlso rgnAcc.AccessedImage IsNot Nothing AndAlso rgnAcc.AccessedImage.Aoi.Count > 0 Then
            features.CleanUpBordersAndNoise(rgnAcc.AccessedImage.Aoi, opt.Segmentation.CleanBorders)
        Else
            features.CleanUpBordersAndNoise(, opt.Segmentation.CleanBorders)
        End If

        If md IsNot Nothing Then
            md.LastCountInRange += features.Count
        End If

        ' now start adding to objects + data
        If md IsNot Nothing Then
            ' Without Accumulate, earlier measurements are dropped just before the new features
            ' are added.
            If opt.Segmentation.Accumulate = False Then '         remove previous features if "accumulate" turned off
                md.Reset()
            End If
        End If

        If md IsNot Nothing Then
            'add features to our data structure
            If bAddAsMeasurements Then
                ' bBackup controls both the backup made while adding and the saving of the last
                ' valid XML. The image is flagged as modified only when measurements are added.
                md.AddFeaturesAsManualMeasurements(features, bBackup)
                If bBackup Then
                    md.SaveLastValidXML()
                End If
                md.SetImageModified(True, True)
            End If
        End If

        ' put outlines back
        If outlines IsNot Nothing Then
            ' The saved outlines are copied into the image AOI, and the panels, data table and all
            ' subfeature flags are notified to refresh.
            Dim aoi As McRegions = md.Image.Aoi
            aoi.CopyFrom(outlines)
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
        End If

        ' The result may be a converted collection rather than ActiveRegions itself.
        Return features
    End Function

    Private Function VectorizeRegions(ByVal Regions As McRegions, ByVal srcIm As McImage, ByRef OutLines As McLines) As Boolean
        ' vectorize3D only works on 3D images so we must first convert the 2D region array and corresponding
        ' intensity values to a 3D image. From this image we can create the regions array and 
        ' run the filters. But then we need to convert back to the 2D image to get XY coords of the 3D line
        ' which we then add to the current GUI data
        Dim imThin3D = Regions.CreateFeatureMask()
        ' The feature mask becomes a 3D operator. Thin3D skeletonizes it before Vectorize3D traces
        ' the skeleton into vectors.
        Dim filter As Volume.McFilter3D = g_pApp.Engine.CreateOperator("McFilter3D", imThin3D)
        filter.Thin3D()
        Dim vectors As Volume.McVectors3D = filter.Vectorize3D(CType(1, Volume.mcVectorize3DMode))

        ' The lines are created on the 2D source image, so the points written below use that
        ' image's coordinates.
        OutLines = g_pApp.Engine.CreateOperator("McLines", srcIm)
        For j As Integer = 0 To vectors.VectorsCount - 1
            Dim vecPts As Object = vectors.VectorPoints(j)
            Dim Vecs() As DOUBLEPOINT
            ' VectorPoints returns either an array of points or a single point. Both are
            ' normalized to a DOUBLEPOINT array keeping only x and y.
            If IsArray(vecPts) Then
                ReDim Vecs(vecPts.GetUpperBound(0))
                For pIdx As Long = 0 To vecPts.GetUpperBound(0)
                    Vecs(pIdx).x = vecPts(pIdx).x
                    Vecs(pIdx).y = vecPts(pIdx).y
                Next
            Else
                ' single unit vector
                ReDim Vecs(0)
                Vecs(0).x = vecPts.x
                Vecs(0).y = vecPts.y
            End If
            ' Line j receives vector j, so the vector order sets the line order.
            OutLines.SetFeaturePoints(j, Vecs)
        Next

        ' True is returned once every vector is copied. Exceptions from the operators propagate to
        ' the caller.
        Return True
    End Function

    Public Function GetImageFromView(ByVal view As McView, Optional ByVal bAllowAllViews As Boolean = False, Optional ByVal wnd As McWindow = Nothing) As McImage
        ' A null view falls back to the document image of the given window, or the active window,
        ' only when bAllowAllViews is set.
        If view Is Nothing Then
            If bAllowAllViews Then
                If wnd Is Nothing Then
                    wnd = McMeasurements.ThisAddin.ActiveWindow
                End If
                If Not wnd Is Nothing Then
                    ' don't change the image, assume that we are continuing measuring using the same image
                    Return Commands.Image.Common.GetImage(wnd.Document)
                Else
                    Return Nothing
                End If
            End If
        End If
        ' Otherwise the view's displayed image is returned, or Nothing when there is no view and
        ' no fallback.
        Return If(view IsNot Nothing, view.ImageToDisplay, Nothing)
    End Function

    Public Function GetImageFromWindow(ByVal wnd As McWindow) As McImage
        If wnd Is Nothing Then Return Nothing
        ' The window is passed along so the fallback uses this window rather than the active one.
        Return GetImageFromView(wnd.ImageView, True, wnd)
    End Function

    Public Function SubFeatureFromDisplObj(ByVal dObj As McGraphObj, Optional ByVal x As Single = -1, Optional ByVal y As Single = -1) As McMMSubFeature
        If dObj Is Nothing Then Return Nothing

        ' if no point specified then see if this is already a subfeature
        If x = -1 AndAlso y = -1 Then
            Return TryCast(dObj.UserData, McMMSubFeature)
        End If

        Dim sf As McMMSubFeature = TryCast(dObj.UserData, McMMSubFeature)
        If sf IsNot Nothing Then Return sf
        ' if point is inside but not in blob, then see if there are any subfeatures
        Dim mmf As McMMFeature = TryCast(dObj.UserData, McMMFeature)
        ' For a large blob, the point is hit-tested against the blob's features. The hit index is
        ' used directly on AllSubFeatures, so both lists must share one order.
        If mmf IsNot Nothing AndAlso mmf.IsLargeBlob Then
            Dim subFeatures As McFeatures = mmf.GetBlobFeatures
            If subFeatures IsNot Nothing Then
                ' figure out which feature is being selected
                Dim i As Integer = subFeatures.FeatureFromPoint(x, y)
                ' A miss (a negative index) or an index past the subfeature list returns Nothing.
                ' For example, hit 2 of 5 returns AllSubFeatures(2).
                If i >= 0 AndAlso i < mmf.AllSubFeatures.Count Then
                    Return mmf.AllSubFeatures(i)
                End If
            End If
        End If
        Return Nothing
    End Function

    Public ReadOnly Property MyThresholdTool() As McThresholdTool
        Get
            Return g_pApp.ThresholdTool
        End Get
    End Property

    ''' <summary>
    ''' These properties have no declared type, so they return Object and callers use them
    ''' late-bound.
    ''' </summary>
    Public ReadOnly Property MyPanelsManager()
        Get
            Return g_pApp.PanelsManager
        End Get
    End Property

    Public ReadOnly Property MyDataManager()
        Get
            Return g_pApp.DataManager
        End Get
    End Property

    Public ReadOnly Property MyDatabases()
        Get
            Return g_pApp.Databases
        End Get
    End Property

    Public ReadOnly Property MyRecorder()
        Get
            Return g_pApp.Recorder
        End Get
    End Property

    Public Function IsAutoCountEnabled() As Boolean
        ' -1 marks the value as not yet read. The licence check runs once and auto count is
        ' enabled when the demo tier flag is present.
        If m_AutoCountEnabled = -1 Then
            m_AutoCountEnabled = IIf(g_pApp.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.ProductTierLicenseDemo), 1, 0)
        End If
        Return (m_AutoCountEnabled = 1)
    End Function

    Public Function IsLightVersion() As Boolean
        ' A negative value means not yet read. The light version is any tier without the
        ' measurement module flag.
        If _configuration < 0 Then
            _configuration = IIf(Not g_pApp.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.ProductTierMeasurementModule), 1, 0)
        End If
        Return (_configuration = 1)
    End Function

    Public ReadOnly Property MeasurementCategories() As mcMeasurementCategoryFlags
        Get
            If _MeasurementCategories = 0 Then
                ' 0 marks the value as not loaded, and a missing setting yields -1, which sets
                ' every bit. A stored value of 0 is therefore read again on each access.
                _MeasurementCategories = CInt(g_pApp.Settings("McAddInMeasurements").Get("Categories", -1))
            End If
            Return _MeasurementCategories
        End Get
    End Property

    ''' <summary>
    ''' Only regions are accepted. The thresholding and filtering halves run separately under the
    ''' two flags, and nothing is counted, converted, stored or written to the AOI.
    ''' </summary>
    Public Function ExecutePreviewCount(ByVal opt As McMMOptions, ByVal meas As MeasEntry, ByVal ActiveRegions As McRegions, ByVal efShape As McMMData.NewFeaturesShape, ByVal FindPhase As mcFindPhase, ByVal Interpretation As mcInterpretation, ByVal IntensityRange As Object, ByVal bDoThresholding As Boolean, ByVal bApplyFilters As Boolean, ByVal srcImage As McImage) As McFeatures
        Dim features As McFeatures = ActiveRegions
        If features Is Nothing Then Return Nothing

        If bDoThresholding Then
            'do segmentation with threshold
            Dim itrigger As McThreshold = features.Threshold
            itrigger.AutoFindPhase = FindPhase

            If FindPhase = mcFindPhase.mcFindPhaseUseIntensityRange Then
                Try
                    itrigger.Interpretation = Interpretation
                    itrigger.IntensityRange(-1) = IntensityRange
                Catch ex As Exception
                End Try
            Else
                ' Unlike ExecuteCount, there are no object outlines here, so only the option
                ' decides whether the ROI is ignored.
                ApplyThresholdAndBias(itrigger.Histogram, opt.Segmentation.AutoFindPhase, itrigger, opt, opt.IgnoreROICalculatingAutoThresholds)
            End If

            If ActiveRegions IsNot Nothing Then
                itrigger.Smoothing = opt.Segmentation.Smoothing
            End If

            If opt.Segmentation.Is8Connected Then
                features.OptionFlags(-1) = features.OptionFlags(-1) Or mcOptionFlags.moNeighborHood8
            Else
                features.OptionFlags(-1) = features.OptionFlags(-1) And (Not mcOptionFlags.moNeighborHood8)
            End If
            features.OptionFlags(mcOptionFlags.moPixelTileOutlining) = IIf(opt.Segmentation.OutlinePixelTiles, mcOptionFlags.moPixelTileOutlining, 0)
            itrigger.Execute()

            If ActiveRegions IsNot Nothing AndAlso opt.Segmentation.FillHoles Then
                ' Holes are filled without masking off the AOI holes, unlike ExecuteCount.
                ActiveRegions.FillHoles()
            End If

            If ActiveRegions IsNot Nothing AndAlso opt.Segmentation.AutoGrowIncrement <> 0 Then
                Dim RegionsGrown = GrowOrShrinkRegions(opt.Segmentation.AutoGrowIncrement, opt, ActiveRegions, -1, opt.UseRestrictedGrow, False)
                ActiveRegions.CopyFrom(RegionsGrown)  'replace the content of active region
            End If

            If ActiveRegions IsNot Nothing AndAlso efShape = McMMData.NewFeaturesShape.nfsDefault AndAlso opt.AutoSeparation Then
                Dim regs = SeparateRegions(opt.AutoSeparationMethod, opt, ActiveRegions, -1)
                ActiveRegions.CopyFrom(regs)  'replace the content of active region
            End If
        End If

        If bApplyFilters Then
            ' Filters take the measurement entry and zero offsets. Cleanup covers the whole image,
            ' with no AOI argument, and runs only when filters are applied.
            ApplyFiltersToFeatures(features, opt, srcImage, meas, 0, 0)
            features.CleanUpBordersAndNoise(, opt.Segmentation.CleanBorders)
        End If

        Return features
    End Function
#End Region
End Module
