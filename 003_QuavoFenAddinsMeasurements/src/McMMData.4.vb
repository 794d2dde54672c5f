' Applies the measurement display options to overlay objects, manages the split-lines tool, and
' splits the region subfeatures of the measurement along drawn lines, at concave boundaries or by
' watershed. SplitRegions is the central path: it gathers each distinct non-empty region set from
' the measured features, matches its connectivity flags to the segmentation options, splits it,
' then turns new subfeatures into blob members or separate polygon features. When a region mixes
' classes, IsReclassificationNeeded, CreateClassDict and ReClassifyFeatures keep those classes by
' recording bounding boxes before the split and matching each resulting subfeature to a box
' afterwards. ActivateSplitTool creates the McLines operator whose lines SplitRegions reads from
' m_mcSplitLines when asked to use lines.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Commands.Overlays

Partial Public Class McMMData
    Inherits McOperator

#Region "Member Variables"

#End Region
#Region "Methods"
#Region "Private Methods"
    ''' <summary>
    ''' 	Apply the item options to the displayed objects and templates
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub ApplyOptionsToDisplayedObjects()
        Dim oObject As McGraphObj
        Dim oPoint As McGraphObjPoint
        Dim oText As McGraphObjText
        Dim objText As IMcGraphObjTextEx

        ' With no measurement overlay there is nothing to style, and the ignore flag is left
        ' untouched.
        If oMeasOverlay Is Nothing Then Exit Sub

        ' Raised for the whole restyling so the many property changes below are flagged as coming
        ' from this method; it is cleared again only at the end.
        m_IgnoreOverlayChange = True

        ' Set colors, fonts, dims, borders, etc. of all overlays, to current settings
        oObject = oMeasOverlay.Template("McGraphObj", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjPoint", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjRect", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjRRect", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjLine", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjCircle", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjEllipse", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjText", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        oObject = oMeasOverlay.Template("McGraphObjPoly", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)

        For Each oObject In oMeasOverlay
            With oObject
                ' Every object gets the line color of the currently active class, converted to an
                ' OLE color, and its fill uses that same color.
                .BorderColor = ColorTranslator.ToOle(m_Options.Classes(m_Options.ActiveClass).LineColor)
                .FillColor = .BorderColor
                ' The option value is shifted down by one before the cast, so LineStyle 1 becomes
                ' border style value 0.
                .BorderStyle = CType(m_Options.LineStyle - 1, mcGraphObjBorderStyle)
                .BorderWidth = m_Options.LineWidth
                .Style(CType(2048, mcGraphObjStyle)) = 0
                ' Crossbar endings replace the normal endings on both ends while the preview
                ' option is on; otherwise SetLineEndings chooses them.
                If m_Options.ShowPreviewCrossBars = True Then
                    .LineEnding(mcGraphObjWhichEnd.mcGraphObjWhichEnd_Both) = CrossBars.GetScaledCrossBarEnding()
                Else
                    SetLineEndings(oObject)
                End If
                ' From here to the end of the procedure, runtime errors are skipped, so a failing
                ' shape or fill assignment on one object does not stop the loop.
                On Error Resume Next
                oPoint = TryCast(oObject, McGraphObjPoint)
                ' Only point objects have a shape; the active class's PointShape value is mapped
                ' through PointShapeEnums.
                If oPoint IsNot Nothing Then oPoint.Shape = PointShapeEnums(m_Options.Classes(m_Options.ActiveClass).PointShape)
                ' Outlines are solid-filled only when FilledOutlines is set; otherwise they have
                ' no fill.
                .FillStyle = CInt(IIf(m_Options.FilledOutlines, mcGraphObjFillStyle.mcGraphObjFillStyle_Solid, mcGraphObjFillStyle.mcGraphObjFillStyle_None))
            End With
        Next

        ' Default text template is handled specially.
        oText = oMeasOverlay.Template("McGraphObjText", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
        With oText
            .BorderWidth = 2
            .FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyle_Light
            .Opacity = 50
        End With
        objText = oText
        With objText
            ' The clip flag is set by passing the flag as both the selector and the value.
            .TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextControlFlags_Clip) = mcGraphObjTextControlFlags.mcGraphObjTextControlFlags_Clip
            .BoxRounding = 40
        End With
        m_IgnoreOverlayChange = False

    End Sub

    Private Sub SetOverlayAndToolNames(ByVal graphTool As String, ByVal graphObj As String, Optional ByVal bSquareEllipse As Boolean = False,
            Optional ByVal bClosedPoly As Boolean = False)
        ' Records the tool name, object name and the square-ellipse and closed-polygon flags in
        ' the s_ fields; nothing else is changed here.
        s_strGraphToolName = graphTool
        s_strGraphObjectName = graphObj
        s_bSquareEllipse = bSquareEllipse
        s_bClosedPoly = bClosedPoly
    End Sub

    Private Sub luSetEllipseTemplateSquareProperty(ByVal bSquare As Boolean)
        If oMeasOverlay Is Nothing Then Exit Sub
        ' Looks up the ellipse template with the template ID held in s_mcgotTemplatIDToUse; the
        ' call does nothing when no overlay exists.
        Dim oEllipseTemplate As McGraphObjEllipse = CType(oMeasOverlay.Template("McGraphObjEllipse", s_mcgotTemplatIDToUse, mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID), McGraphObjEllipse)
        oEllipseTemplate.Square = bSquare
    End Sub

    Private Sub luSetPolyTemplateClosedProperty(ByVal bClosed As Boolean)
        If oMeasOverlay Is Nothing Then Exit Sub
        ' Same lookup as for the ellipse, but for the polygon template, whose Closed property
        ' decides whether new polygons are closed.
        Dim oPolyTemplate As McGraphObjPoly = CType(oMeasOverlay.Template("McGraphObjPoly", s_mcgotTemplatIDToUse, mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID), McGraphObjPoly)
        oPolyTemplate.Closed = bClosed
    End Sub


    ''' <summary>
    ''' Returns True when the chosen subfeatures of rgns belong to more than one class; iClass
    ''' receives the class of the first matching subfeature and is left unchanged when none match.
    ''' </summary>
    Private Function IsReclassificationNeeded(ByVal rgns As McRegions, ByVal selToSplit As Object, ByRef iClass As Integer) As Boolean
        Dim SfToSplit As ArrayList
        Dim uSubs As McMMSubFeature
        Dim bIsReclassificationNeeded As Boolean
        Dim bIsArray As Boolean
        Dim iLoop, iFirstClass As Integer

        Dim nDisplaySfLimit As Long

        bIsReclassificationNeeded = False
        ' Above the feature-count limit from settings (10000 if unset), the check is skipped and
        ' False is returned, so large data sets are not scanned.
        nDisplaySfLimit = CLng(g_pApp.Settings("Features", "Limits").Get("NoDisplayFeaturesCount", 10000))
        If SubFeatures.Count > nDisplaySfLimit Then Return (False)

        bIsArray = False

        ' A selection that is not an array sets the flag, and every subfeature of the region is
        ' then examined; an array limits the scan to the feature indexes it contains.
        If Not IsArray(selToSplit) Then bIsArray = True

        ' Give quick exit to the common case: splitting a region
        '   where all the subfeatures belong to the same class.

        SfToSplit = New ArrayList
        ' The array's feature indexes are copied into a list so that Contains can test each
        ' subfeature against them.
        If Not bIsArray Then SfToSplit.AddRange(CType(selToSplit, System.Collections.ICollection))

        iFirstClass = -1
        For Each uSubs In SubFeatures
            With uSubs
                If uSubs.GetFeatures Is rgns Then
                    If bIsArray OrElse SfToSplit.Contains(.FeatureIndex) Then
                        iLoop = CInt(.SfClass)
                        If iFirstClass < 0 Then        ' The first time through the loop....
                            iFirstClass = iLoop
                            iClass = iLoop
                        End If
                        ' The scan stops at the first subfeature whose class differs from the
                        ' first one, e.g. classes 2, 2, 3 stop at the third.
                        If iFirstClass <> iLoop Then
                            bIsReclassificationNeeded = True
                            Exit For
                        End If
                    End If
                End If
            End With
        Next

        Return bIsReclassificationNeeded
    End Function

    ''' <summary>
    ''' Maps a subfeature's bounding box to its class; on a duplicate box the class added first is
    ''' kept.
    ''' </summary>
    Private Sub AddSfToDict(ByVal sf As McMMSubFeature, ByVal dict As BoxDict)
        Dim iTmpClass As Integer
        Dim sTmpSingleRect As SINGLERECT
        Dim rTmpF As RectangleF

        With sf
            iTmpClass = CInt(.SfClass)
            .GetFeatures.GetFeatureBoundingBox(.FeatureIndex, sTmpSingleRect.left, sTmpSingleRect.top, sTmpSingleRect.right,
                                               sTmpSingleRect.bottom)
            ' The box edges are inclusive pixel coordinates, hence the +1: left 10 and right 19
            ' give a width of 10.
            rTmpF = New RectangleF(sTmpSingleRect.left, sTmpSingleRect.top, sTmpSingleRect.right - sTmpSingleRect.left + 1, sTmpSingleRect.bottom - sTmpSingleRect.top + 1)
            If Not dict.ContainsKey(rTmpF) Then dict.Add(rTmpF, iTmpClass)
        End With

    End Sub

    ''' <summary>
    ''' Builds the box-to-class map for all subfeatures of rgns; it is taken before a split so
    ''' classes can be restored afterwards.
    ''' </summary>
    Private Function CreateClassDict(ByVal rgns As McRegions) As BoxDict
        Dim dict As New BoxDict
        Dim uSubs As McMMSubFeature

        ' Fill the new dictionary
        For Each uSubs In SubFeatures
            With uSubs
                If (uSubs.GetFeatures Is rgns) Then
                    AddSfToDict(uSubs, dict)
                End If
            End With
        Next
        Return dict
    End Function

    ''' <summary>
    ''' An exact box match restores the stored class; otherwise the first stored box containing this
    ''' subfeature's box center gives the class, and with no match the class is kept.
    ''' </summary>
    Private Sub ReClassifySf(ByVal sf As McMMSubFeature, ByVal dict As BoxDict)
        Dim iClass As Integer
        Dim sTmpSingleRect As SINGLERECT
        Dim rTmpF As RectangleF
        Dim rKey As RectangleF
        With sf
            .GetFeatures.GetFeatureBoundingBox(.FeatureIndex, sTmpSingleRect.left, sTmpSingleRect.top, sTmpSingleRect.right,
                                               sTmpSingleRect.bottom)
            rTmpF = New RectangleF(sTmpSingleRect.left, sTmpSingleRect.top, sTmpSingleRect.right - sTmpSingleRect.left + 1, sTmpSingleRect.bottom - sTmpSingleRect.top + 1)
            If dict.ContainsKey(rTmpF) Then
                iClass = dict.Item(rTmpF)
                ' The class is written only when it differs, so unchanged subfeatures are not
                ' touched.
                If .SfClass <> iClass Then .SfClassInt = iClass
            Else
                ' Test to determine if a box in the dictionary contains the centroid of the current SF
                For Each rKey In dict.Keys
                    ' Box 10..19 by 20..29 has center (14.5, 24.5); a stored box contains it when
                    ' X <= 14.5 < X + Width and likewise for Y.
                    If rKey.Contains(CSng((sTmpSingleRect.left + sTmpSingleRect.right) / 2), CSng((sTmpSingleRect.top + sTmpSingleRect.bottom) / 2)) Then
                        .SfClassInt = dict.Item(rKey)
                        Exit Sub
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Applies ReClassifySf to every subfeature of rgns after a split, using the map from
    ''' CreateClassDict.
    ''' </summary>
    Private Sub ReClassifyFeatures(ByVal rgns As McRegions, ByVal dict As BoxDict)
        Dim uSubs As McMMSubFeature

        For Each uSubs In SubFeatures
            With uSubs
                If (uSubs.GetFeatures Is rgns) Then
                    ReClassifySf(uSubs, dict)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' bUseLines splits along the drawn split lines; bSelectedElseAll limits the split to selected
    ''' subfeatures instead of all of them.
    ''' </summary>
    Public Sub SplitRegions(ByVal bUseLines As Boolean, ByVal bSelectedElseAll As Boolean)
        ' Splits all the regions in a measurement
        Dim splitLines As McLines
        Dim mcRgnMeasDataDict As Dictionary(Of McRegions, McMMFeature)
        Dim bMustBeEightConnected As Boolean
        Dim bResetRequired As Boolean
        Dim mcRgns As McRegions
        Dim bAllRegionsSplit As Boolean
        Dim uFeat As McMMFeature
        Dim icurSfCount As Integer
        Dim bIsFixedClass As Boolean
        Dim oSelSf As McMMSubFeature
        Dim selSubsSituationdWithinRegion() As Integer
        Dim dwSelSfIndex As Integer
        Dim bIsBlob As Boolean
        Dim fixedClass As Integer
        Dim BoxClassDict As BoxDict
        Dim selObject As Object
        Dim savActiveClass As Integer

        splitLines = Nothing

        bResetRequired = False
        bMustBeEightConnected = m_Options.Segmentation.Is8Connected

        If bUseLines Then splitLines = m_mcSplitLines

        ' Several measured features may share one region set; the map keeps each set once, with
        ' the first feature found, and skips empty sets.
        mcRgnMeasDataDict = New Dictionary(Of McRegions, McMMFeature)
        bAllRegionsSplit = False
        For Each uFeat In m_MeasData
            mcRgns = uFeat.GetFeatures(2)
            If mcRgns IsNot Nothing Then
                If Not mcRgnMeasDataDict.ContainsKey(mcRgns) Then
                    If mcRgns.Count > 0 Then
                        mcRgnMeasDataDict.Add(mcRgns, uFeat)
                    End If
                End If
            End If
        Next uFeat

        If mcRgnMeasDataDict.Count > 0 Then

            For Each mcRgns In mcRgnMeasDataDict.Keys
                If bResetRequired Then mcRgns.OptionFlags(CType(1, mcOptionFlags)) = CType(-1, mcOptionFlags)
                ' The region's eight-connectivity flag is set or cleared only when it disagrees
                ' with the segmentation option.
                If ((CInt(mcRgns.OptionFlags(CType(-1, mcOptionFlags))) And mcOptionFlags.mcOptionFlags_ForceEightConnectivity) <> 0) <> bMustBeEightConnected Then
                    If bMustBeEightConnected Then
                        mcRgns.OptionFlags(CType(-1, mcOptionFlags)) = CType(CInt(mcRgns.OptionFlags(CType(-1, mcOptionFlags))) Or CInt(mcOptionFlags.mcOptionFlags_ForceEightConnectivity), mcOptionFlags)
                    Else
                        mcRgns.OptionFlags(CType(-1, mcOptionFlags)) = CType(CInt(mcRgns.OptionFlags(CType(-1, mcOptionFlags))) And Not CInt(mcOptionFlags.mcOptionFlags_ForceEightConnectivity), mcOptionFlags)
                    End If
                End If
                ' The outline-pixel-tiles flag is given the flag value or zero depending on the
                ' option.
                mcRgns.OptionFlags(CType(mcOptionFlags.mcOptionFlags_OutlinePixelTiles, mcOptionFlags)) = CType(IIf(m_Options.Segmentation.OutlinePixelTiles,
                    mcOptionFlags.mcOptionFlags_OutlinePixelTiles, 0), mcOptionFlags)
                ' The count before the split marks where new subfeatures begin, since they are
                ' appended after the existing ones.
                icurSfCount = mcRgns.Count

                If bSelectedElseAll Then
                    ' Get indexes of subfeatures to split out of source region
                    dwSelSfIndex = 0
                    selSubsSituationdWithinRegion = Nothing
                    ' Collects the feature indexes of selected subfeatures lying in this region; a
                    ' region with none is skipped entirely.
                    For Each oSelSf In SelectedSubFeatures()
                        If oSelSf.GetFeatures Is mcRgns Then
                            dwSelSfIndex += 1
                            ReDim Preserve selSubsSituationdWithinRegion(0 To (dwSelSfIndex - 1))
                            selSubsSituationdWithinRegion(dwSelSfIndex - 1) = oSelSf.FeatureIndex
                        End If
                    Next
                    If dwSelSfIndex <= 0 Then ' There are no selected subfeatures in the current region.....
                        Continue For
                    End If
                    selObject = selSubsSituationdWithinRegion
                Else
                    selObject = -1
                End If

                fixedClass = -1
                ' Passing -1 checks every subfeature of the region; the result is True when their
                ' classes differ, and fixedClass receives the first subfeature's class.
                bIsFixedClass = IsReclassificationNeeded(mcRgns, -1, fixedClass)
                BoxClassDict = Nothing
                If bIsFixedClass Then
                    ' Boxes and classes are recorded before the split, because the split changes
                    ' the subfeatures.
                    BoxClassDict = CreateClassDict(mcRgns)
                End If
                ' Make a note of the active class. When all the subfeatures of the region belong
                '   to a single class, make that class the active class for the time of the split.
                savActiveClass = -1
                ' When all subfeatures share one class that is not active, that class becomes
                ' active for the split and is restored at the end of the iteration.
                If Not bIsFixedClass AndAlso fixedClass >= 0 AndAlso Options.ActiveClass <> fixedClass Then
                    savActiveClass = Options.ActiveClass
                    Options.ActiveClass = fixedClass
                End If

                ' Drawn lines take precedence over watershed: any split lines send the region
                ' here, whatever the separation method.
                If m_Options.AutoSeparationMethod = McMMOptions.mcmmSeparationMethod.ConcaveBoundary Or (splitLines IsNot Nothing) Then
                    ' Splitting the region along the lines or at its concave boundaries
                    Dim vOpts(1) As Object
                    vOpts(0) = CType(1, mcRegionSplittingOptions)
                    With m_Options
                        ' The second option is the maximum size, or -1 when separation is
                        ' unlimited.
                        vOpts(1) = IIf(.AutoSeparationUnlimited, -1, .AutoSeparationMaxSize)
                    End With
                    mcRgns.SplitRegion(splitLines, CType(selObject, Object), vOpts)

                    If mcRgnMeasDataDict.ContainsKey(mcRgns) Then
                        ' The owning measured feature is rebuilt so it reflects the split region.
                        mcRgnMeasDataDict.Item(mcRgns).Rebuild(False)
                    End If
                Else
                    ' Splitting the region with the watershed algorithm
                    Dim mcSplitRgns As McRegions

                    ' Watershed produces a new region set; with all subfeatures it replaces the
                    ' region's content, while with a selection the selected subfeatures are
                    ' removed and the split results merged back in.
                    mcSplitRgns = SeparateRegions(McMMOptions.mcmmSeparationMethod.Watershed, m_Options, mcRgns,
                        CType(selObject, Object))
                    If Not IsArray(selObject) Then
                        mcRgns.CopyFrom(mcSplitRgns)
                    Else
                        mcRgns.RemoveFeature(selObject)
                        mcRgns.OptionFlags(mcOptionFlags.mcOptionFlags_OperationPerformed) = mcOptionFlags.mcOptionFlags_OperationPerformed
                        mcRgns.Merge(mcSplitRgns)
                    End If
                End If

                ' Only for a full split without lines on a single region set is the measurement
                ' rebuilt from scratch.
                If splitLines Is Nothing AndAlso Not bSelectedElseAll AndAlso mcRgnMeasDataDict.Count = 1 Then
                    ' All the regions were split: rebuild the measurements from a copy of the split regions
                    Dim mcRgnsCopy As McRegions

                    mcRgnsCopy = CType(mcRgns.Duplicate, McRegions)  ' Save a copy of the regions before the reset
                    ' Reset clears the measurement, so the region copy made just before is what
                    ' gets added back as manual measurements.
                    Reset()

                    AddFeaturesAsManualMeasurements(mcRgnsCopy, False)
                    If bIsFixedClass Then
                        ReClassifyFeatures(mcRgnsCopy, BoxClassDict)
                    End If
                    bAllRegionsSplit = True
                Else
                    Dim nInc As Integer
                    Dim nAddedSfCount As Integer
                    Dim dwSelSfIndexes As ArrayList
                    Dim oChangedMeasFeat As McMMFeature

                    ' New subfeatures sit at indexes from the old count upward: 5 before and 8
                    ' after gives indexes 5, 6 and 7.
                    nAddedSfCount = mcRgns.Count - icurSfCount    ' # of SFs added
                    If (nAddedSfCount <> 0) And Not bResetRequired Then
                        oChangedMeasFeat = mcRgnMeasDataDict.Item(mcRgns)
                        bIsBlob = False
                        dwSelSfIndexes = New ArrayList
                        ' A blob feature absorbs each new subfeature; any other feature gets each
                        ' new subfeature as a separate polygon feature built from its points.
                        If oChangedMeasFeat.IsBlob() Then    ' oChangedMeasFeat is already blob SF
                            bIsBlob = True
                        End If
                        ' Adjust the measurement objects to the new SFs within the region
                        For nInc = 0 To nAddedSfCount - 1 Step 1
                            If bIsBlob Then
                                ' Add the new SF to the blob feature
                                oChangedMeasFeat.AddBlobSubFeature(mcRgns, icurSfCount + nInc)
                            Else
                                ' Add the new SF as a feature of its own, and remove it from the region afterwards
                                Dim iDwSfIndex As Integer

                                iDwSfIndex = icurSfCount + nInc
                                Dim selObject2 As Object

                                selObject2 = Nothing
                                mcRgns.GetFeaturePoints(iDwSfIndex, selObject2)
                                AddFeatureFromPoints(McMeasurements.enumMMSTypes.mmtsPolygon, selObject2)
                                dwSelSfIndexes.Add(iDwSfIndex)
                            End If
                        Next nInc
                        ' The indexes turned into polygon features are removed from the region in
                        ' one call after the loop, so they are not counted twice.
                        If Not bIsBlob Then
                            mcRgns.RemoveFeature(CType(dwSelSfIndexes.ToArray, Object))
                        End If
                        If bIsFixedClass Then
                            ReClassifyFeatures(mcRgns, BoxClassDict)
                        End If
                    End If
                End If

                If savActiveClass <> -1 Then
                    ' Restore the active class
                    Options.ActiveClass = savActiveClass
                End If
            Next mcRgns
            If Not bAllRegionsSplit Then
                ' After a partial split, subfeatures are marked as needing new display and
                ' measurement objects and a polygon format.
                SetDirtySf(CType((enumSFDirtyFlags.sfdfNeedsDisplayObj Or enumSFDirtyFlags.sfdfNeedsMMObj Or enumSFDirtyFlags.sfdfPolyFormatSet), enumSFDirtyFlags))

                Dim oTmpFeature As McMMFeature
                For Each oTmpFeature In Me

                    Dim dwTmpFeatureType As Integer

                    ' Feature types 0 to 2 are each checked, and any present feature set has its
                    ' displayed objects marked stale before the feature type is validated.
                    For dwTmpFeatureType = 0 To 2
                        Dim mcRgnsFromMmList As McFeatures = oTmpFeature.GetFeatures(dwTmpFeatureType)
                        If mcRgnsFromMmList IsNot Nothing Then
                            oTmpFeature.FeatureDisplayedObjectsSetStale(mcRgnsFromMmList)
                        End If
                    Next dwTmpFeatureType
                    oTmpFeature.ValidateFeatureType()
                Next

                Dim oTmpSf As McMMSubFeature
                For Each oTmpSf In SubFeatures
                    oTmpSf.UpdateDisplayElements()
                Next
            End If
            ' The data table is refreshed whether or not the measurement was rebuilt.
            UpdateDataTable(McMMData.enumSFDirtyFlags.sfdfAll)
        End If

        ' Drawn split lines are cleared after use, and the toolbar is updated for the new state.
        If splitLines IsNot Nothing Then
            splitLines.Reset()
            gManualMeasurements.UpdateToolBarButtons(Me)
        End If
    End Sub

    ''' <summary>
    ''' Activation creates the split-lines operator and its overlay only once; deactivation
    ''' deselects the tool, resets the lines and drops both references.
    ''' </summary>
    Private Sub ActivateSplitTool(ByVal bActivate As Boolean)
        Dim oMcGraphObjPolyUniversal As Object
        Dim oMcGraphObj As McGraphObj

        If bActivate Then
            If oSplitOverlay Is Nothing Then
                ' The operator is created on the current Image under the name SplitLines, and its
                ' auto-display overlay becomes the split overlay.
                m_mcSplitLines = CType(g_pApp.CreateOperator("McLines", Image, "SplitLines"), McLines)
                m_mcSplitLines.AutoDisplay = True

                oSplitOverlay = m_mcSplitLines.AutoDisplayOverlay
                With oSplitOverlay
                    oMcGraphObjPolyUniversal = .Template("McGraphObjPoly", , mcGraphOverlayTemplateSelection.mcGraphOverlayTemplateSelection_SelectByID)
                    ' The enumeration filter restricts the loop below to polygon objects, which
                    ' are given a dashed two-pixel line with no endings.
                    .SetEnumFilter(mcGraphOverlayEnumWhat.mcGraphOverlayEnumWhat_ShapeName, "McGraphObjPoly")
                    For Each oMcGraphObj In oSplitOverlay
                        With oMcGraphObj
                            .BorderWidth = 2
                            .BorderStyle = mcGraphObjBorderStyle.mcGraphObjBorderStyle_Dash
                            .BorderColor = &HFF00FF   ' Magenta
                            .LineEnding(mcGraphObjWhichEnd.mcGraphObjWhichEnd_Both) = mcGraphObjLineEnding.mcGraphObjLineEnding_None
                        End With
                    Next
                    ' The polygon tool is selected with the operator's auto-display template, so
                    ' lines drawn from now on land in m_mcSplitLines.
                    .SelectTool("", "McGraphObjPoly", m_mcSplitLines.DisplayOverlays.AutoDisplayTemplateID(False))
                End With
            End If
        Else
            If oSplitOverlay IsNot Nothing Then
                ' Selecting an empty tool name deactivates drawing before the lines are reset and
                ' released.
                oSplitOverlay.SelectTool("")
                m_mcSplitLines.Reset()
                m_mcSplitLines = Nothing
                oSplitOverlay = Nothing
            End If
        End If

    End Sub

#End Region
#End Region
End Class
