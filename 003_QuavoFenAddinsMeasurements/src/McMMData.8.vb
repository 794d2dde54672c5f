' Builds Voronoi tessellation images from the current segmentation mask, optionally measuring each
' cell by area or by a circle placed from a distance map. It also assigns per-object class
' numbers, either by binning one measurement or by hierarchical clustering. It toggles the lock
' and resize style of blob overlays and keeps a list of sorted-object helpers it created.
' CreateVoronoiMap saves two segmentation flags on a stack and restores them at the end. Both
' classification paths first write SfClassInt on the sub-features, then call
' SetClassificationClasses to colour and name the classes.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Imports QuavoFen.IQL.Application.Interop

Imports QuavoFen.Commands
Imports QuavoFen.Addins.ThresholdTool

Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Filters.Volume
Imports QuavoFen.IQL.Filters.Hough
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Display.Overlays
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats

'****************************************************
' MMData
'
'****************************************************

Partial Public Class McMMData
    Inherits McOperator

#Region " Methods "

#Region "Automatic Voronoi Classification"

    ''' <summary>
    ''' Returns Nothing when no mask can be created; otherwise returns the Voronoi image, named
    ''' after this image and shown unless Flags asks for it to stay hidden.
    ''' </summary>
    Public Function CreateVoronoiMap(Optional ByVal Flags As mcImageCreateFlags = 0) As McImage
        Dim vOpt As VoronoiOptions
        Dim mskFlags As mcImageCreateFlags
        Dim imVor As McImage, img As McImage, imCDT As McImage
        Dim moPho As McMorpho
        Dim strName As String
        Dim md As McMMData, Opt As McMMOptions
        Dim stkOpts As Stack, Ops As McOperations

        vOpt = m_Options.Voronoi

        ' Intermediate images are kept out of the image collection and stay hidden; the same flags
        ' are reused for every helper copy below.
        mskFlags = mcImageCreateFlags.mcicfNoAddToCollection Or mcImageCreateFlags.mcicfNotVisible
        imVor = Me.CreateMask(mskFlags)
        If imVor Is Nothing Then
            Return Nothing
        End If

        ' The mask gets its own measurement data, and the segmentation options changed below are
        ' that object's options, not this one's.
        md = modGlobals.GetMD(imVor, True)
        Opt = md.Options

        ' ApplyFilters is pushed first and Is8Connected second, so they must be popped in reverse
        ' order when restored.
        stkOpts = New System.Collections.Stack

        stkOpts.Push(Opt.Segmentation.ApplyFilters)
        stkOpts.Push(Opt.Segmentation.Is8Connected)
        ' Filters are switched off so that every object in the mask takes part in the
        ' tessellation.
        Opt.Segmentation.ApplyFilters = False

        imCDT = Nothing
        ' In center-to-center mode the mask is replaced by a mask of the point features found on
        ' it, so cells grow from object centers rather than from object outlines.
        If vOpt.MapType = VoronoiOptions.eMapType.CenterToCenter Then  '******* center to center
            Dim bm As McBitMask, pts As McPoints
            pts = imVor.PointFeatures.Duplicate
            md.GetSegmentedFeatures(Nothing, Nothing, pts, NewFeaturesShape.nfsDefault, mcFindPhase.mcFindPhaseUndefined, mcInterpretation.mcInterpretBrightRegions, Nothing)
            bm = pts.CreateFeatureMask()
            imVor = bm.CreateMaskImage()

            ' The new point mask is a different image, so its own measurement data and options are
            ' fetched.
            md = modGlobals.GetMD(imVor, True)
            Opt = md.Options
        End If

        moPho = imVor.Morpho
        img = Nothing

        ' This copy is taken before inversion and thinning; it is what ShowCenters later combines
        ' back in. The extra copy in min-distance mode supplies the original object regions.
        imCDT = imVor.Duplicate(mskFlags)
        If vOpt.MeasureObjects = VoronoiOptions.eMeasureType.MinDistance Then
            img = imCDT.Duplicate(mskFlags)
        End If
        Ops = imVor.Op
        ' Inverting makes the background the foreground; thinning it leaves one-pixel lines
        ' between the objects' zones of influence, and the second Not turns those lines back into
        ' separators between the cells.
        Ops.Not()

        ' thinning the mask
        moPho.Thin(mcThinMode.mcThinMode4, , )

        ' cleanup the voronoi mask image in the borders
        CleanupImageBorder(imVor)

        ' reversing back the image
        Ops.Not()

        ' add measurements
        If vOpt.MeasureObjects <> VoronoiOptions.eMeasureType.None Then
            ' The needed measurement is added to the global selection only when it is missing, so
            ' repeated calls do not duplicate it.
            If vOpt.MeasureObjects = VoronoiOptions.eMeasureType.Area Then
                If Not modGlobals.m_Options.SelMeasurements.ContainsMeas(eMeasures.RgnArea) Then
                    modGlobals.m_Options.SelMeasurements.Add(New MeasEntry(eMeasures.RgnArea, mcmmStatField.Mean, -1))
                End If

                ' Counting with 4-connectivity keeps apart cells that touch only diagonally across
                ' the thin boundary lines.
                Opt.Segmentation.Is8Connected = False
                md.ExecuteCount(imVor.RegionFeatures.Duplicate, Nothing, Nothing, NewFeaturesShape.nfsDefault, mcFindPhase.mcFindPhaseUndefined, mcInterpretation.mcInterpretBrightRegions, Nothing)
            Else ' -------------- min distance case
                If Not modGlobals.m_Options.SelMeasurements.ContainsMeas(eMeasures.RgnMeanDiameter) Then
                    modGlobals.m_Options.SelMeasurements.Add(New MeasEntry(eMeasures.RgnMeanDiameter, mcmmStatField.Mean, -1))
                End If

                Dim im3D As McImage, dmf As McFilter3D
                dmf = imVor.Filter3D
                ' The distance map of the cell image gives, for each pixel, a distance value that
                ' AddMinDistanceMeasurements scans inside each original object.
                im3D = dmf.DistanceMap3D(128, , , , mskFlags)

                Dim rgns As McRegions
                ' The regions come from the pre-thinning copy, so one region per original object
                ' is measured against the cell distance map.
                rgns = img.RegionFeatures.Duplicate
                md.GetSegmentedFeatures(rgns, Nothing, Nothing, NewFeaturesShape.nfsDefault, mcFindPhase.mcFindPhaseUndefined, mcInterpretation.mcInterpretBrightRegions, Nothing)
                AddMinDistanceMeasurements(imVor, rgns, im3D, md)
            End If
        End If

        ' add centers
        If vOpt.ShowCenters Then
            ' Combining the pre-thinning copy with Diff draws the original objects, or the center
            ' points, onto the tessellation.
            Ops.Diff(imCDT)
        End If

        ' set name
        strName = QuavoFen.Commands.Image.Common.GenerateDerivedImageName(Me.Image.DisplayName, My.Resources.sVoronoi)
        imVor.Name = strName
        ' The image becomes visible only when the caller did not pass mcicfNotVisible.
        If (Flags And mcImageCreateFlags.mcicfNotVisible) = 0 Then
            imVor.Visible = True
        End If

        ' The saved values are written to whichever options Opt refers to at this point.
        Opt.Segmentation.Is8Connected = stkOpts.Pop
        Opt.Segmentation.ApplyFilters = stkOpts.Pop

        Return imVor
    End Function

    ''' <summary>
    ''' Only features whose first sub-feature carries one of the blob flags are changed. For each
    ''' displayed object, the Sizeable and Unlocked style bits are set together when unlocking and
    ''' cleared otherwise. Bitmap objects are always cleared, whatever bUnlock is.
    ''' </summary>
    Public Sub UnlockObjects(Optional ByVal bUnlock As Boolean = True)
        Dim CurMeas As McMMFeature
        Dim sf As McMMSubFeature
        Dim disp As McDisplayedObjects
        Dim obj As McGraphObj
        Dim bBitmap As Boolean
        Dim flags As McMMSubFeature.mcmmsfFlags

        For Each CurMeas In Features
            If CurMeas.AllSubFeatures.Count > 0 Then
                sf = CurMeas.SubFeature(0, True)
                flags = sf.Flags
                If flags.HasFlag(McMMSubFeature.mcmmsfFlags.mcmmsffLBlob) OrElse _
                    flags.HasFlag(McMMSubFeature.mcmmsfFlags.mcmmsffPBlob) OrElse _
                    flags.HasFlag(McMMSubFeature.mcmmsfFlags.mcmmsffLBlob) OrElse _
                    flags.HasFlag(McMMSubFeature.mcmmsfFlags.mcmmsffRBlob) Then

                    disp = CurMeas.FeatureDisplayedObjects(sf.GetFeatures())
                    For Each obj In disp
                        bBitmap = obj.ClassName = "McGraphObjBitmap"
                        Dim bObjUnlock As Boolean = bUnlock

                        If bBitmap Then
                            bObjUnlock = False
                        End If

                        If Not bObjUnlock Then
                            ' The indexed Style property applies only the bits in the mask, so
                            ' other style bits are left as they are.
                            obj.Style(mcGraphObjStyle.mcGraphObjStyleSizeable Or mcGraphObjStyle.mcGraphObjStyleUnlocked) = mcGraphObjStyle.mcGraphObjStyleNull
                        Else
                            obj.Style(mcGraphObjStyle.mcGraphObjStyleSizeable Or mcGraphObjStyle.mcGraphObjStyleUnlocked) = mcGraphObjStyle.mcGraphObjStyleSizeable Or mcGraphObjStyle.mcGraphObjStyleUnlocked
                        End If
                    Next
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Processes a duplicate of the image with BranchEnd and scales it to full intensity. It then
    ''' zeroes the original inside an area of interest built from the full-image box and the box
    ''' inset by one pixel. Finally it adds the processed copy back.
    ''' </summary>
    Private Sub CleanupImageBorder(ByVal image As McImage)
        Dim imgTemp As McImage, imgMorpho As McMorpho
        Dim rgns As McRegions

        imgTemp = image.Duplicate(mcImageCreateFlags.mcicfNoAddToCollection Or mcImageCreateFlags.mcicfNotVisible)

        imgMorpho = imgTemp.Morpho
        imgMorpho.BranchEnd(224)

        ' The processed copy is multiplied by 255 so its pixels reach full intensity when added
        ' back.
        imgTemp.Op.Mult(255)
        rgns = image.Aoi
        rgns.SetBox(0, 1.0F, 1.0F, image.Width - 2, image.Height - 2)
        rgns.SetBox(1, 0, 0, image.Width - 1, image.Height - 1)
        rgns.OptionFlags(-1) = mcOptionFlags.mcOptionFlagIsDeleted
        ' Copy(0) writes zero only within the area of interest, and Reset must follow so that the
        ' later Add acts on the whole image.
        image.Op.Copy(0)
        rgns.Reset()
        image.Op.Add(imgTemp)
    End Sub

    ''' <summary>
    ''' For each region, this walks the run-length segments of its mask row by row and reads the
    ''' distance map along each run. It keeps the smallest value and the pixel where it occurs. The
    ''' region is then replaced by an ellipse at that pixel, sized twice the minimum. All ellipses
    ''' are added to md as manual measurements.
    ''' </summary>
    Private Sub AddMinDistanceMeasurements(ByVal im As McImage, ByVal rgns As McRegions, ByVal distMap As McImage, ByVal md As McMMData)
        Dim numReg As Integer, regLoop As Integer
        Dim rgnsT As McRegions
        Dim rAcc As McRegionAccess
        Dim pt As LONGPOINT
        Dim radius As Double
        Dim maxDist As Single, minDist As Single, tDist As Single
        Dim im3DData As Object
        Dim segmentCount As Long, curIndex As Long
        Dim rect As LONGRECT, rangs() As LONGRANGE
        Dim segStart As Long, segLoop As Long
        Dim rang As LONGRANGE
        Dim start As Long

        numReg = rgns.Count()

        rAcc = distMap.CreateRegionAccess()
        rgnsT = im.RegionFeatures.Duplicate

        ' Sets the starting minimum for every region; for a 640 by 480 image it starts at 640.
        maxDist = Math.Max(im.Width, im.Height)

        For regLoop = 0 To numReg - 1
            minDist = maxDist
            Dim mask As McBitMask
            mask = rgns.CreateFeatureMask(, regLoop)

            rect = mask.BoundsRect
            rangs = CType(mask.AllSegments, LONGRANGE())

            For curIndex = rect.top To rect.bottom
                ' Returns how many runs lie on this row and sets segStart to the first one's index
                ' in the AllSegments array.
                segmentCount = mask.GetLineIndexAndCount(CInt(curIndex), segStart)

                If segmentCount Then
                    im3DData = Nothing
                    rAcc.GetLine(im3DData, CInt(curIndex))
                    For segLoop = 0 To segmentCount - 1
                        rang = rangs(CInt(segStart + segLoop))
                        ' Run ends are inclusive, so a run from 3 to 5 reads three pixels.
                        For start = rang.start To rang.end
                            tDist = im3DData(start)
                            If tDist < minDist Then
                                minDist = tDist
                                pt.x = CInt(start)
                                pt.y = CInt(curIndex)
                            End If
                        Next start
                    Next segLoop

                End If
            Next curIndex

            ' A minimum distance of 4 at pixel (10, 20) gives an ellipse at (10, 20) with both
            ' size arguments 8.
            radius = minDist * 2
            rgnsT.SetEllipse(regLoop, pt.x, pt.y, radius, radius)
        Next regLoop

        md.AddFeaturesAsManualMeasurements(rgnsT, True)
        md.SaveLastValidXML()
    End Sub

#End Region

#End Region

    Public ReadOnly Property Options() As McMMOptions
        Get
            Return m_Options
        End Get
    End Property

    ''' <summary>
    ''' Treats BinRanges as ascending bin edges, so n edges form n-1 bins, and returns the
    ''' zero-based bin index. With edges {0,10,20}, a value of 5 gives 0 and exactly 20 gives 1. A
    ''' value of 25 gives 1 when bExpandEnds is set, otherwise 2. A value of -1 gives 0 when
    ''' bExpandEnds is set, otherwise -1. A single edge or a NaN value always gives 0.
    ''' </summary>
    Private Function GetBin(ByVal value As Double, ByVal BinRanges() As Double, Optional ByVal bExpandEnds As Boolean = True) As Object
        Dim CurVal As Double
        Dim i As Integer

        If BinRanges.GetUpperBound(0) = 0 OrElse Double.IsNaN(value) Then
            Return 0
        End If

        i = -1
        For Each CurVal In BinRanges
            If value < CurVal Then
                If i < 0 Then
                    If bExpandEnds Then
                        Return 0
                    End If
                End If
                Return i
            End If
            i += 1
        Next

        ' The last edge is inclusive, so a value equal to it falls into the last bin rather than
        ' beyond it.
        If value = BinRanges(BinRanges.Length - 1) Then
            Return i - 1
        End If
        If bExpandEnds Then
            Return i - 1
        End If

        Return i
    End Function

    ''' <summary>
    ''' Object n gets class bin+1. With edges {0,10,20}, NumBins is 2, so a value of 5 gives class
    ''' 1. Values of 25 or -1 fall outside the edges, get class 3 and are collected as "Out". Hidden
    ''' objects and missing values keep their current class.
    ''' </summary>
    Public Sub ClassifyByMeasurement(ByVal meas As MeasEntry, ByVal BinRanges() As Double, ByVal ClassNames() As String)
        Dim i As Integer, NumVals As Integer, FinalVal As Object
        Dim sf As McMMSubFeature, NumBins As Integer, MeasResult As MeasDescriptor
        Dim OutSf As New CollectionSf, iBin As Integer
        Dim oVal As Object 'Double

        If meas Is Nothing Then
            Return
        End If

        MeasResult = Nothing
        NumVals = Rows


        NumBins = BinRanges.Length - 1

        ' For single-blob measurements the value comes from sub-feature 0. It is either an array
        ' holding one entry per sub-feature or a single value for that sub-feature.
        If IsSingleBlob(meas.MeasDBName, True) Then
            sf = SubFeature(0)
            FinalVal = sf.GetValueObject(meas)

            If IsArray(FinalVal) Then
                For i = FinalVal.GetLowerBound(0) To FinalVal.GetUpperBound(0)
                    sf = SubFeature(i)
                    If sf.Show Then
                        oVal = FinalVal(i)
                        If Not OMGlobal.McIsMissingValue(oVal) Then
                            iBin = GetBin(oVal, BinRanges, False)
                            If iBin < 0 OrElse iBin >= NumBins Then
                                iBin = NumBins
                                OutSf.Add(sf)
                            End If
                            sf.SfClassInt = iBin + 1
                        End If
                    End If
                Next i
            Else
                oVal = FinalVal
                If Not OMGlobal.McIsMissingValue(oVal) Then
                    iBin = GetBin(oVal, BinRanges, False)
                    If iBin < 0 OrElse iBin >= NumBins Then
                        iBin = NumBins
                        OutSf.Add(sf)
                    End If
                    sf.SfClassInt = iBin + 1
                End If
            End If
        Else
            For i = 0 To NumVals - 1
                sf = SubFeature(i)
                If sf.Show Then
                    oVal = sf(meas)
                    If Not OMGlobal.McIsMissingValue(oVal) Then
                        iBin = GetBin(oVal, BinRanges, False)
                        If iBin < 0 OrElse iBin >= NumBins Then
                            iBin = NumBins
                            OutSf.Add(sf)
                        End If
                        sf.SfClassInt = iBin + 1
                    End If
                End If
            Next

        End If
        ' NumBins is passed rather than NumBins+1, so the out-of-range class is handled separately
        ' through OutSf.
        SetClassificationClasses(NumBins, OutSf, ClassNames)
    End Sub

    ''' <summary>
    ''' True when either the class number or the class name measurement is among the selected
    ''' measurements.
    ''' </summary>
    Friend Function ContainsClassMeasures() As Boolean
        If Not Options.SelMeasurements.ContainsMeas(eMeasures.AnyClass) AndAlso _
            Not Options.SelMeasurements.ContainsMeas(eMeasures.AnyClassName) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Resets the classes and gives class i+1 the palette band at 255*i/(NBins-1); three bins use
    ''' bands 0, 128 and 255, and one bin uses band 0. Class NBins+1 is styled as black "Out" only
    ''' when out-of-range objects were collected, and those objects are hidden and recoloured. The
    ''' data table is refreshed only if class measurements are displayed.
    ''' </summary>
    Private Sub SetClassificationClasses(ByVal NBins As Integer, Optional ByVal outSf As CollectionSf = Nothing, Optional ByVal ClassNames() As String = Nothing)
        Dim i As Integer, Bin As Integer
        Options.Classes.Reset()
        For i = 0 To NBins - 1
            Bin = 255 * i / IIf(NBins > 1, NBins - 1, 1)
            Options.Classes(i + 1).LineColor = Options.ClassificationPalette.ColorBands(Bin).Color

            If Not ClassNames Is Nothing AndAlso ClassNames.GetUpperBound(0) >= i Then
                Options.Classes(i + 1).DisplayName = ClassNames(i)
            End If
        Next

        Dim cl As MMClassDescr
        If Not outSf Is Nothing AndAlso outSf.Count > 0 Then
            cl = Options.Classes(NBins + 1)
            cl.LineColor = Color.Black
            cl.DisplayName = "Out"
            For Each sf As McMMSubFeature In outSf
                sf.Show = False
                sf.SetColor(ColorTranslator.ToOle(cl.LineColor))
            Next
        End If
        UpdateDataWindowsIfNecessary(Options, enumSFDirtyFlags.sfdfLineProperties)

        If ContainsClassMeasures() Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.DataTable, enumSFDirtyFlags.sfdfAll)
        End If
    End Sub

#Region " Clusters Analysis "

    ''' <summary>
    ''' Maps the enum choices to NMath distance and linkage functions; a value matching no case
    ''' leaves that ClusterAnalysis setting unchanged.
    ''' </summary>
    Private Sub SetClusteringOptions(ByRef CA As ClusterAnalysis, ByVal DistanceMethod As eDistanceMethods, ByVal LinkageMethod As eLinkageMethods)
        Select Case DistanceMethod
            Case eDistanceMethods.eDFSquaredEuclideanFunction
                CA.DistanceFunction = CenterSpace.NMath.Stats.Distance.SquaredEuclideanFunction
            Case eDistanceMethods.eDFMaximumFunction
                CA.DistanceFunction = CenterSpace.NMath.Stats.Distance.MaximumFunction
            Case eDistanceMethods.eDFEuclideanFunction
                CA.DistanceFunction = CenterSpace.NMath.Stats.Distance.EuclideanFunction
            Case eDistanceMethods.eDFCityBlockFunction
                CA.DistanceFunction = CenterSpace.NMath.Stats.Distance.CityBlockFunction
        End Select

        Select Case LinkageMethod
            Case eLinkageMethods.eLMWardFunction
                CA.LinkageFunction = CenterSpace.NMath.Stats.Linkage.WardFunction
            Case eLinkageMethods.eLMWeightedAverageFunction
                CA.LinkageFunction = CenterSpace.NMath.Stats.Linkage.WeightedAverageFunction
            Case eLinkageMethods.eLMSingleFunction
                CA.LinkageFunction = CenterSpace.NMath.Stats.Linkage.SingleFunction
            Case eLinkageMethods.eLMMedianFunction
                CA.LinkageFunction = CenterSpace.NMath.Stats.Linkage.MedianFunction
            Case eLinkageMethods.eLMCompleteFunction
                CA.LinkageFunction = CenterSpace.NMath.Stats.Linkage.CompleteFunction
            Case eLinkageMethods.eLMCentroidFunction
                CA.LinkageFunction = CenterSpace.NMath.Stats.Linkage.CentroidFunction
        End Select
    End Sub
    ''' <summary>
    ''' Hierarchical clustering runs on the numerical measurements listed in meas, one row per
    ''' object. The objects are then cut into NumberOfClusters groups, and cluster k sets class k+1.
    ''' Nothing happens when meas is Nothing or empty, or when there are more than 5000 rows; the
    ''' warning for the row limit is shown only when bPlaying is False.
    ''' </summary>
    Public Sub AutoClassify(ByVal meas As MeasCollection, ByVal NumberOfClusters As Integer, _
                            ByVal DistanceMethod As eDistanceMethods, ByVal LinkageMethod As eLinkageMethods, ByVal bPlaying As Boolean)
        Dim CA As ClusterAnalysis, DataColumns As DataColumnCollection, CLset As ClusterSet
        Dim ds As DataSet, dt As DataTable, TableMatrix As DoubleMatrix
        Dim NumFeat As Long, m As MeasEntry, sf As McMMSubFeature, dataCol As DataColumn, ColName As String
        Dim Cluster As Integer, ClusterArray() As Integer, IndFeat As Integer

        If Not meas Is Nothing Then
            If meas.Count = 0 Then
                Exit Sub
            End If

            ' Create a data frame
            ds = New DataSet
            Fill(ds)
            dt = ds.Tables("DataValues")

            NumFeat = 5000
            If dt.Rows.Count > NumFeat Then
                If Not bPlaying Then
                    DevComponents.DotNetBar.MessageBoxEx.Show(String.Format(My.Resources.AutoClassificationCannotBeDoneIfTheNumberO, NumFeat), My.Resources.TooManyObjects, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Sub
            End If

            ' The columns of a clone are enumerated so that removing columns from dt does not
            ' change the collection being iterated.
            DataColumns = dt.Clone().Columns
            For Each dataCol In DataColumns
                ColName = dataCol.ColumnName
                m = New MeasEntry(ColName)
                If Not Options.IsMeasurementNumerical(m.MeasDBName) Then
                    dt.Columns.Remove(ColName)
                Else
                    If Not meas.ContainsMeas(m.CombinedName) Then
                        dt.Columns.Remove(ColName)
                    Else
                        ' Only non-numerical columns and columns not requested in meas are
                        ' removed; every kept column is passed to FillDataColumn before the matrix
                        ' is built.
                        FillDataColumn(dt, ColName, False)
                    End If
                End If
            Next

            dt.AcceptChanges()

            ' Row i of the matrix is row i of the table, and the cluster indices returned below
            ' are used directly as sub-feature indices.
            TableMatrix = New DoubleMatrix(dt)

            CA = New ClusterAnalysis

            SetClusteringOptions(CA, DistanceMethod, LinkageMethod)

            CA.Update(TableMatrix)

            'cut tree into the requested number of clusters
            CLset = CA.CutTree(NumberOfClusters)
            For Cluster = 0 To CLset.NumberOfClusters - 1

                ClusterArray = CLset.Cluster(Cluster)
                For Each IndFeat In ClusterArray
                    sf = SubFeature(IndFeat)
                    If Not sf Is Nothing Then
                        sf.SfClassInt = Cluster + 1
                    End If
                Next
            Next

            ' No out-of-range collection is passed, so no "Out" class is styled after clustering.
            SetClassificationClasses(NumberOfClusters)

        End If
    End Sub

#End Region

    ''' <summary>
    ''' sObjs is always assigned for the caller. When no image results it is disposed; otherwise it
    ''' is registered in m_SortedObjects.
    ''' </summary>
    Public Function CreateSortedImage(ByVal m As MeasEntry, ByRef sObjs As McSortedObjects, Optional ByVal Flags As mcImageCreateFlags = 0) As McImage
        sObjs = New McSortedObjects(Me, m_Options.SortedOptions)
        Dim img As McImage = sObjs.CreateSortedImage(m, Flags)
        If img Is Nothing Then
            sObjs.Dispose()
        Else
            AddSortedObjects(sObjs)
        End If
        Return img
    End Function

    Friend Sub AddSortedObjects(ByVal sObjs As McSortedObjects)
        m_SortedObjects.Add(sObjs)
    End Sub
    ''' <summary>
    ''' Objects not in the list are ignored, so OnDisconnect runs only for registered entries.
    ''' </summary>
    Friend Sub RemoveSortedObjects(ByVal sObjs As McSortedObjects)
        If m_SortedObjects.Contains(sObjs) Then
            sObjs.OnDisconnect()
            m_SortedObjects.Remove(sObjs)
        End If
    End Sub
    ''' <summary>
    ''' Every registered entry is disconnected before the list is emptied.
    ''' </summary>
    Friend Sub ClearSortedObjects()
        For Each SortObjs As McSortedObjects In m_SortedObjects
            SortObjs.OnDisconnect()
        Next
        m_SortedObjects.Clear()
    End Sub

End Class
