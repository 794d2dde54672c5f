' Applies grow, shrink, open and close to subfeatures, merges subfeatures into one polygon,
' decides which measurement tool buttons are enabled, and lazily builds per-type blob features.
' When no names are given, GrowOrShrinkSubFeatures and MergeSubFeatures call IsToolEnabled with a
' collection, which fills it with the selected subfeatures. Each then copies their points into a
' fresh McRegions operator, deletes the originals, adds new polygon features from the result and
' ends with UpdateDataTable. IsToolEnabled keeps its answers in m_EnabledTools and recomputes them
' only while the tool-button bit of m_DirtyFlags is set or a collection is requested.
Imports System.Drawing.Drawing2D

Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Display
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Tools
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.IO
Imports QuavoFen.Controls.Common
Imports QuavoFen.Utilities.SystemEx.WinFormsEx
Partial Public Class McMMData
    Inherits McOperator

#Region "Features"

#End Region
#Region "Provided Functions"

    ''' <summary>
    ''' Grows, shrinks, closes or opens the selected (or named) subfeatures and replaces them
    ''' with the resulting polygon subfeatures.
    ''' </summary>
    ''' <param name="morphoOp">specify type of morpho operation: dilate, erode, close or open.</param>
    ''' <param name="sParents">a comma separated list of subfeature names. If empty then currently selected subfeatures
    ''' will be processed.</param>
    ''' <returns>returns a collection of the new McMMFeatures. 
    ''' </returns>
    Public Function GrowOrShrinkSubFeatures(ByVal morphoOp As eMorphoOp, Optional ByVal sParents As String = "") As List(Of McMMFeature)
        Dim SizeIncrement As Integer
        Dim iCount As Integer
        Dim idx As Integer
        Dim vLoc As Object
        Dim regsFinal As McRegions
        Dim col As New CollectionSf
        Dim newSfs As List(Of McMMFeature)
        Dim newSf As McMMFeature

        Dim parentCollection As New Collection
        Dim ParentSf As McMMSubFeature
        Dim bAutoSel As Boolean = False
        Dim classNumberDict As BoxDict

        newSf = Nothing
        ' Len is nonzero for any nonempty string, so named subfeatures take priority over the
        ' selection. Names that SubFeature cannot resolve are skipped, and if none resolve the
        ' function returns Nothing before anything is changed.
        If Len(sParents) Then
            SplitName(sParents, parentCollection, ",", False)
            'validate list of parentCollection subfeatures and add to collection
            For idx = 1 To parentCollection.Count
                ' parentCollection is a VB Collection, which is 1-based, hence the loop from 1 to
                ' Count.
                ParentSf = Me.SubFeature(parentCollection(idx))
                If ParentSf IsNot Nothing Then col.Add(ParentSf)
            Next
            If col.Count = 0 Then
                Return Nothing
            End If
        Else
            bAutoSel = True

            ' Passing col makes IsToolEnabled recount and fill col with the selected polygon,
            ' triangle/oval and area subfeatures. False for bLimitMaxSelect makes it look at every
            ' selected subfeature, not just the first three. Grow is enabled only when more than
            ' one subfeature is selected.
            If Not IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtGrow, col, False) Then
                QuavoFen.IQL.Application.Globals.MsgBox(LocalString(My.Resources.NoObjectsAreSelectedPleaseSelect2OrMoreObj), MsgBoxStyle.Exclamation, LocalString(My.Resources.DerivedMeasurements))
                Return Nothing
            End If
        End If
        ' Each source outline goes into this operator at consecutive indices 0 to n-1, so the grow
        ' or shrink call handles all of them as one region set.
        Dim regs As McRegions = DirectCast(g_pApp.CreateOperator("McRegions", Me.Image, ""), McRegions)
        iCount = 0
        classNumberDict = New BoxDict

        '' Set Active class so new subfeatures will be classified correctly
        Dim classNumDict As Integer = -1
        Dim ActiveClassOld As Integer = -1
        For Each sf As McMMSubFeature In col
            Dim points = Nothing
            Dim sfsFeatures As McFeatures = sf.GetFeatures

            sfsFeatures.GetFeaturePoints(sf.FeatureIndex, points)
            regs.SetFeaturePoints(iCount, points)
            ' The class of each source subfeature is recorded here so ReClassifySf can apply it to
            ' every resulting subfeature.
            AddSfToDict(sf, classNumberDict)
            iCount += 1
        Next
        ' Only the first value enumerated from the dictionary becomes the active class.
        ' ActiveClassOld stays -1 when no switch is needed, which tells the code at the end not to
        ' restore anything.
        If classNumberDict.Count > 0 Then
            For Each num As Integer In classNumberDict.Values
                classNumDict = num
                Exit For
            Next
            If Options.ActiveClass <> classNumDict Then
                ActiveClassOld = Options.ActiveClass
                Options.ActiveClass = classNumDict
            End If
        End If

        SizeIncrement = Me.m_OptionsLoc.SizeIncrement
        regsFinal = Nothing
        ' Dilate grows by SizeIncrement, with restricted growth if the option is on, and Erode
        ' passes the same step negated. Close and Open use MorphoSize and feed the first result
        ' into the second call. For example, with MorphoSize 3, Close grows by 3 and then shrinks
        ' that grown set by 3, while Open shrinks first and then grows.
        Select Case morphoOp
            Case eMorphoOp.Dilate
                SizeIncrement = Me.m_OptionsLoc.SizeIncrement
                regsFinal = modGlobals.GrowOrShrinkRegions(SizeIncrement, Me.m_OptionsLoc, regs, -1, Me.m_OptionsLoc.UseRestrictedGrow, True)
            Case eMorphoOp.Erode
                SizeIncrement = Me.m_OptionsLoc.SizeIncrement
                regsFinal = modGlobals.GrowOrShrinkRegions(-SizeIncrement, Me.m_OptionsLoc, regs, -1, False, True)
            Case eMorphoOp.Close
                SizeIncrement = Me.m_OptionsLoc.MorphoSize
                regsFinal = modGlobals.GrowOrShrinkRegions(SizeIncrement, Me.m_OptionsLoc, regs, -1, False, True)
                regsFinal = modGlobals.GrowOrShrinkRegions(-SizeIncrement, Me.m_OptionsLoc, regsFinal, -1, False, True)

            Case eMorphoOp.Open
                SizeIncrement = Me.m_OptionsLoc.MorphoSize
                regsFinal = modGlobals.GrowOrShrinkRegions(-SizeIncrement, Me.m_OptionsLoc, regs, -1, False, True)
                regsFinal = modGlobals.GrowOrShrinkRegions(SizeIncrement, Me.m_OptionsLoc, regsFinal, -1, False, True)
        End Select

        ' The originals are deleted only after their points were read into regs and the operation
        ' has finished, so the new shapes do not depend on them still existing.
        Me.DeleteListOfSubFeatures(col)
        newSfs = New List(Of McMMFeature)
        Dim NewFeature As McMMFeature
        NewFeature = Nothing

        ' Each region in regsFinal becomes its own polygon feature. AddFeatureFromPoints reports
        ' the new subfeature through idx; when idx stays negative, the feature's main subfeature
        ' is used instead. Selecting the new subfeatures leaves them ready for a repeat of the
        ' operation.
        If regsFinal.Count > 0 Then
            vLoc = Nothing
            For iCount = 0 To regsFinal.Count - 1
                vLoc = Nothing
                regsFinal.GetFeaturePoints(iCount, vLoc)
                idx = -1
                NewFeature = AddFeatureFromPoints(McMeasurements.enumMMSTypes.mmtsPolygon, vLoc, idx)
                If idx >= 0 Then
                    NewFeature.AllSubFeatures(idx).Selected = True
                    ReClassifySf(NewFeature.AllSubFeatures(idx), classNumberDict)
                Else
                    NewFeature.MainSubFeature.Selected = True
                    ReClassifySf(NewFeature.MainSubFeature, classNumberDict)
                End If
                newSfs.Add(NewFeature)
            Next

        End If
        ' Restores the active class only if it was switched above.
        If ActiveClassOld >= 0 Then
            Options.ActiveClass = ActiveClassOld         ' restore active class
        End If
        UpdateDataTable(enumSFDirtyFlags.sfdfAll)

        Return newSfs
    End Function

    ''' <summary>
    ''' Merges the selected (or named) subfeatures into one polygon subfeature, joining them
    ''' with the shortest connecting lines.
    ''' </summary>
    ''' <param name="sParents">a comma separated list of subfeature names. If empty then currently selected subfeatures
    ''' will be processed.</param>
    ''' <param name="sfIndex">receives the index of the new subfeature.</param>
    ''' <remarks>
    ''' </remarks>
    Public Function MergeSubFeatures(Optional ByVal sParents As String = "", Optional ByRef sfIndex As Integer = -1) As McMMFeature
        Dim idx, distNum As Integer
        Dim iCount As Integer
        Dim bAutoSel As Boolean = False
        Dim col As New CollectionSf
        Dim regsFinal As McRegions
        Dim newSf As McMMFeature

        Dim parentCollection As New Collection
        Dim ParentSf As McMMSubFeature

        Dim distances(,) As Double

        newSf = Nothing
        If Len(sParents) Then
            SplitName(sParents, parentCollection, ",", False)
            'validate list of parentCollection subfeatures and add to collection
            For idx = 1 To parentCollection.Count
                ParentSf = Me.SubFeature(parentCollection(idx))
                If ParentSf IsNot Nothing Then col.Add(ParentSf)
            Next
            ' Merging needs at least two resolved subfeatures, so fewer returns Nothing with
            ' nothing deleted.
            If col.Count < 2 Then
                Return Nothing
            End If
        Else
            bAutoSel = True
            ' When recounting with a collection, Merge is enabled only if more than one subfeature
            ' is selected and more than one of the counted subfeatures is area-typed.
            If Not IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtMerge, col, False) Then
                QuavoFen.IQL.Application.Globals.MsgBox(LocalString(My.Resources.NoObjectsAreSelectedPleaseSelect2OrMoreObj), MsgBoxStyle.Exclamation, LocalString(My.Resources.DerivedMeasurements))
                Return Nothing
            End If
        End If
        ' regs holds the shapes to merge. LinesComp collects the connecting lines, and distNum
        ' counts how many were stored.
        Dim regs As McRegions = DirectCast(g_pApp.CreateOperator("McRegions", Me.Image, ""), McRegions)
        Dim LinesComp As McLines = DirectCast(g_pApp.CreateOperator("McLines", Me.Image, ""), McLines)
        iCount = 0
        For Each sf As McMMSubFeature In col
            Dim points = Nothing
            Dim sfsFeatures As McFeatures = sf.GetFeatures

            sfsFeatures.GetFeaturePoints(sf.FeatureIndex, points)
            regs.SetFeaturePoints(iCount, points)
            iCount += 1
        Next
        distNum = 0
        Dim LinePoints As Object
        LinePoints = Nothing
        ' For more than two subfeatures, a symmetric matrix of shortest-line lengths is built. A
        ' tree is then grown from subfeature 0: each pass links the unconnected subfeature nearest
        ' to any connected one, and count-1 passes reach all of them. Example: with d(0,1)=5,
        ' d(0,2)=9 and d(1,2)=2, pass one links 0-1 (5). Pass two compares 0-2 (9) with 1-2 (2)
        ' and links 1-2.
        If col.Count > 2 Then
            Dim count As Integer = col.Count
            ' The diagonal stays 0 but is never read, because indices already in RegsIdxCol are
            ' skipped.
            ReDim distances(count - 1, count - 1)
            For idx = 0 To count - 1
                For iCount = idx + 1 To count - 1
                    LinePoints = Me.GetShortestLine(col(idx), col(iCount))
                    distances(idx, iCount) = Me.LineLength(LinePoints)
                    distances(iCount, idx) = distances(idx, iCount)
                Next
            Next
            Dim RegsIdxCol As New List(Of Integer)
            Dim iLowestDist As Double
            Dim iLowestRegIdx As Integer
            Dim BestRegIdx As Integer
            RegsIdxCol.Add(0)
            For idx = 0 To count - 2
                ' The sentinel is larger than any real distance, so the first unconnected
                ' candidate always replaces it.
                iLowestDist = 1.0E+32
                iLowestRegIdx = -1
                BestRegIdx = -1
                For Each regindex As Integer In RegsIdxCol
                    For iCount = 0 To count - 1 'Calculate shortest centerline
                        If Not RegsIdxCol.Contains(iCount) Then
                            If iLowestDist > distances(regindex, iCount) Then
                                iLowestDist = distances(regindex, iCount)
                                BestRegIdx = iCount
                                iLowestRegIdx = regindex
                            End If
                        End If
                    Next
                Next
                If (BestRegIdx >= 0) Then
                    RegsIdxCol.Add(BestRegIdx)
                    ' The line for the chosen pair is computed again rather than stored. If it
                    ' comes back Nothing, no connector is added, but the subfeature still counts
                    ' as connected.
                    LinePoints = Me.GetShortestLine(col(iLowestRegIdx), col(BestRegIdx))
                    If LinePoints IsNot Nothing Then
                        LinesComp.SetFeaturePoints(distNum, LinePoints)
                        distNum += 1
                    End If
                End If
            Next
        Else
            ' With exactly two subfeatures, a single shortest line between them is enough.
            LinePoints = Me.GetShortestLine(col(0), col(1))
            If LinePoints IsNot Nothing Then
                LinesComp.SetFeaturePoints(distNum, LinePoints)
                distNum += 1
            End If
        End If

        ' The filled interiors of all shapes are drawn into a white-on-black image. If any
        ' connector exists, its filled mask image is OR-ed in, so shapes and connectors make one
        ' binary image.
        Dim mask As McBitMask = DirectCast(regs.CreateFeatureMask(mcFeatureMaskFlags.mcFeatureMaskFillInterior, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value), McBitMask)
        Dim lineOnlyImage As McImage = mask.CreateMaskImage(mcMaskImageType.mcMaskImageSourceWhiteOnBlack, Reflection.Missing.Value)
        If distNum > 0 Then
            mask = DirectCast(LinesComp.CreateFeatureMask(mcFeatureMaskFlags.mcFeatureMaskFillInterior, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value), McBitMask)
            Dim ops As McOperations = CType(lineOnlyImage.Op, McOperations)
            ops.Or(DirectCast(mask.CreateMaskImage(mcMaskImageType.mcMaskImageSourceWhiteOnBlack, Reflection.Missing.Value), McImage))
        End If

        ' Regions are taken from a duplicate of the combined image's region features. The no-holes
        ' option makes each found region fill its interior.
        regsFinal = DirectCast(CType(lineOnlyImage.RegionFeatures.Duplicate, McRegions), McRegions)
        regsFinal.OptionFlags = regsFinal.OptionFlags Or mcOptionFlags.mcOptionRegionNoHoles
        Dim ixThres As McThreshold = DirectCast(regsFinal.Threshold, McThreshold)

        ' Set threshold to largest possible range
        ixThres.AutoFindPhase = mcFindPhase.mcFindPhaseAll
        ' Executing the threshold with the phase search set to all finds the regions in the
        ' white-on-black image before points are read back.
        ixThres.Execute()
        ' The sources are deleted only after the combined image exists, since it was built from
        ' their outlines.
        Me.DeleteListOfSubFeatures(col)

        Dim points2
        newSf = Nothing
        ' Region 0 becomes the merged subfeature. Any other separate region in the combined
        ' image is added as its own subfeature.
        If regsFinal.Count > 0 Then
            points2 = Nothing
            regsFinal.GetFeaturePoints(0, points2)
            ' sfIndex is ByRef and passed straight through, so the caller receives the index
            ' reported for region 0. The indices of the extra regions are discarded.
            newSf = AddFeatureFromPoints(McMeasurements.enumMMSTypes.mmtsPolygon, points2, sfIndex)
            For iCount = 1 To regsFinal.Count - 1
                points2 = Nothing
                regsFinal.GetFeaturePoints(iCount, points2)
                idx = -1
                AddFeatureFromPoints(McMeasurements.enumMMSTypes.mmtsPolygon, points2, idx)
            Next
        End If
        UpdateDataTable(enumSFDirtyFlags.sfdfAll)
        Return newSf
    End Function

#End Region
#Region "ToolButtons"
    ''' <summary>
    ''' checks if tool button is enabled based on selected subfeatures
    ''' </summary>
    ''' <param name="ToolButton">tool button to check</param>
    ''' <returns>True or False</returns>
    Friend Function IsButtonEnabled(ByVal ToolButton As McMeasurements.enumMMTypesButtons) As Boolean
        ' No collection is passed, so this returns the cached answer unless the tool-button dirty
        ' bit is set.
        Return IsToolEnabled(ToolButton)
    End Function

    ''' <summary>
    ''' checks if tool is enabled based on additional subfeature collection and limit number of selected subfeatures to max allowed.   
    ''' </summary>
    ''' <param name="tool">tool button to check</param>
    ''' <param name="Col"> collection of sub features to check</param>
    ''' <param name="bLimitMaxSelect"> flag which restricts the max number of selected features to 3</param>
    ''' <returns>True or False</returns>
    ''' <remarks>
    ''' </remarks>
    Friend Function IsToolEnabled(ByVal Tool As McMeasurements.enumMMTypesButtons _
            , Optional ByVal Col As McMMData.CollectionSf = Nothing _
            , Optional ByVal bLimitMaxSelect As Boolean = True) As Boolean
        Const YIsNone As Integer = 0
        Const YIsClip As Integer = 2
        Const YIsDilate As Integer = 1
        Const YCellArea As Integer = 4
        Dim count(16) As Integer
        Dim selectedCount As Integer
        Dim iCount As Integer
        Dim SfType As McMMSubFeature.mcmmsfTypes

        ' The cache is used only when the tool-button bit is clear and no collection has to be
        ' filled. Passing a collection always forces a full recount.
        If 0 = (m_DirtyFlags And enumSFDirtyFlags.sfdfToolButtons) AndAlso (Col Is Nothing) Then
            Return m_EnabledTools(Tool)
        End If


        Dim iMax As Integer
        Dim sf As McMMSubFeature
        selectedCount = SelectedSubFeatures.Count

        ' With bLimitMaxSelect, at most the first three selected subfeatures are counted. For
        ' example, with five selected, items 0 to 2 are examined, while selectedCount stays 5 for
        ' the count-based rules below.
        iMax = CInt(IIf(bLimitMaxSelect, Math.Min(3, selectedCount), selectedCount))
        For iCount = 0 To iMax - 1

            sf = SelectedSubFeatures.Item(iCount)
            If sf.Selected Then
                SfType = sf.FeatureType

                ' FeatureType is tested bit by bit, so one subfeature can raise more than one
                ' counter and be added to Col once for each match.
                If (SfType And McMMSubFeature.mcmmsfTypes.mcmmsfPolygon) > 0 Then
                    count(YIsDilate) += 1

                    If Col IsNot Nothing Then Col.Add(sf)
                End If
                If (SfType And McMMSubFeature.mcmmsfTypes.mcmmsfTriangle) > 0 Or (SfType And McMMSubFeature.mcmmsfTypes.mcmmsfOvalEx) > 0 Then
                    count(YIsClip) += 1
                    If Col IsNot Nothing Then Col.Add(sf)
                End If
                If (SfType And McMMSubFeature.mcmmsfTypes.mcmmsfArea) > 0 Then
                    count(YCellArea) += 1
                    If Col IsNot Nothing Then Col.Add(sf)
                End If

            End If
        Next
        Dim m As Integer

        ' Every tool starts as enabled. Tools not assigned below keep True.
        For m = m_EnabledTools.GetLowerBound(0) To m_EnabledTools.GetUpperBound(0)
            m_EnabledTools(m) = True
        Next

        Dim bIsActive As Boolean
        ' Lock is enabled only when the JournalContent setting, masked with 30, is zero.
        bIsActive = (g_pApp.Settings("McAddInData", "Journal").Get("JournalContent", 0) And 30) = 0
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtLock) = bIsActive
        ' The tools that follow need at least one entry in m_MeasData. Attaching or removing tags
        ' also needs an area subfeature among those counted.
        bIsActive = m_MeasData.Count > 0

        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtCalibrate) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtFilter) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtPropagateTags) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtUnDo) = bIsActive

        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtRedo) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtAttachTag) = bIsActive AndAlso (count(YCellArea) > 0)
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtRemoveAttachedTag) = bIsActive AndAlso (count(YCellArea) > 0)
        ' Name needs exactly two triangle/oval subfeatures. NewName also accepts one or two area
        ' subfeatures.
        bIsActive = count(YIsClip) = 2
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtName) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtNewName) = bIsActive OrElse (count(YCellArea) = 2) OrElse (count(YCellArea) = 1)

        ' These rules use the full selection count, not the count capped at three.
        bIsActive = selectedCount > 1
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtGrow) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtShrink) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtMorpho) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtMerge) = bIsActive AndAlso (count(YCellArea) > 1)
        ' Watershed depends only on whether split lines exist, not on the selection.
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtWatershed) = (Not m_mcSplitLines Is Nothing) AndAlso (m_mcSplitLines.Count > 0)
        ' The derived measurements pair objects of the selection (distances) or take each (points).
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtDistBetweenCenters) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtMinDist) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtMaxDist) = bIsActive

        bIsActive = selectedCount > 0
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtDelete) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtProperties) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtMeasure) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtPushApart) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtInFill) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtInFillObj) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtFirstPt) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtLastPt) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtCenterPt) = bIsActive
        m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtIncrementalDistance) = bIsActive

        ' Only the tool-button bit is cleared, so later calls without a collection use the cache
        ' until that bit is set again.
        m_DirtyFlags = CType((m_DirtyFlags And (Not enumSFDirtyFlags.sfdfToolButtons)), enumSFDirtyFlags)
        Return m_EnabledTools(Tool)
    End Function


#End Region

    ''' <summary>
    ''' The shared measurement overlay is attached once. A feature set whose master overlay is
    ''' already oMeasOverlay is left unchanged.
    ''' </summary>
    Private Sub SetFeatureOverlays(ByVal tFeatures As McFeatures)
        If Not tFeatures.DisplayOverlays.MasterGraphOverlay Is oMeasOverlay Then
            tFeatures.DisplayOverlays.Add(oMeasOverlay)
            tFeatures.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
            tFeatures.DisplayOverlays.AutoDisplayTemplateID(False) = 1
        End If
    End Sub


    ''' <summary>
    ''' Keeps one McMMFeature per measurement type in _blobFeatures, created on first request with
    ''' its own polygon, line or point operator on the current image. Later calls return the same
    ''' instance.
    ''' </summary>
    Private Function GetBlobFeature(ByVal MeasType As McMeasurements.enumMMSTypes) As McMMFeature
        If Not _blobFeatures.ContainsKey(MeasType) Then
            Dim str As String
            Dim fLoc As New McMMFeature(Me)
            ' The new feature's start indices are all set to zero before Create is called.
            fLoc.SetStartIndex(0, 0, 0, 0, 0, 0)
            str = ""

            Dim tFeatures As McFeatures = Nothing

            Select Case MeasType
                Case McMeasurements.enumMMSTypes.mmtsPolygon
                    Dim regions As McRegions = g_pApp.CreateOperator("McRegions", Me.Image, "")
                    tFeatures = regions
                    ' Create returns a string, and only a nonempty result leads to the feature
                    ' being added to this data set below.
                    str = fLoc.Create(MeasType, Nothing, Nothing, regions, 0, Me, True)
                Case McMeasurements.enumMMSTypes.mmtsLine
                    Dim lines As McLines = g_pApp.CreateOperator("McLines", Me.Image, "")
                    tFeatures = lines
                    str = fLoc.Create(MeasType, Nothing, lines, Nothing, 0, Me, True)
                Case McMeasurements.enumMMSTypes.mmtsManualTag
                    Dim points As McPoints = g_pApp.CreateOperator("McPoints", Me.Image, "")
                    tFeatures = points
                    str = fLoc.Create(MeasType, points, Nothing, Nothing, 0, Me, True)
            End Select
            tFeatures.DisplayOverlays.Add(oMeasOverlay)

            tFeatures.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
            tFeatures.AutoDisplay = True
            ' The feature is cached before the Create result is checked, so it is kept even when
            ' Create returned an empty string and the feature was not added.
            _blobFeatures.Add(MeasType, fLoc)

            If Len(str) > 0 Then
                Me.Add(fLoc)
            End If
            Return fLoc
        Else
            Return _blobFeatures.Item(MeasType)
        End If
    End Function
End Class
