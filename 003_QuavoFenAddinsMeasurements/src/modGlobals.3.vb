Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager

Partial Module modGlobals

#Region "Private Variables"

#End Region

#Region "Create Measurements"

    ' Measures the distance or the gap between the 2 specified feature components
    '------------------------------------------------------------------------------------------
    Public Sub CreateDistMeasurement(ByVal FeatureType As McMeasurements.enumMMTools _
                                     , ByRef Par1 As McMMSubFeature _
                                     , ByRef Par2 As McMMSubFeature _
                                     , ByRef resLines As McLines)
        Try
            ' When unlicensed, the caller's resLines is returned unchanged.
            If Not _bAnalysisLicensed Then
                Exit Sub
            End If

            Dim pFeatures As McFeatures = Par1.GetFeatures.GetFeatures(Par1.FeatureIndex)
            Dim pRefFeatures As McRefFeatures = pFeatures.Reference

            ' The reference must be set before any mlRef value is read, because every distance
            ' below is measured from Par1 to Par2.
            pRefFeatures.ReferenceFeature = Par2.GetFeatures.GetFeatures(Par2.FeatureIndex)

            'Determine if both specified features are lines
            Dim m_bIsLine As Boolean = (Par1.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) AndAlso (Par2.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine)

            Select Case FeatureType

                Case McMeasurements.enumMMTools.mmtDistBetweenCenters
                    If m_bIsLine Then
                        resLines = pRefFeatures.mlRefMeanGapAsLine.Value
                    Else
                        resLines = pRefFeatures.mlRefDistanceAsLine.Value
                    End If

                Case McMeasurements.enumMMTools.mmtMinDist
                    If m_bIsLine Then
                        resLines = pRefFeatures.mlRefMinGapAsLine.Value
                    Else
                        'We start by checking if one of the specified features is a perpendicular line
                        'For this case we use the mlRefPerpDistanceAsLine reference feature!
                        Dim bFeatureFound As Boolean = False
                        If (Par1.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) AndAlso (Par2.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfPoint) Then
                            'To check if this perpendicular line exists, we follow this process.
                            'First we try to obtain the starting and end point of the first feature
                            Dim vntPerpLinePts As SINGLEPOINT()
                            vntPerpLinePts = Nothing
                            Par1.GetFeatures.GetFeaturePoints(Par1.FeatureIndex, vntPerpLinePts)
                            'Now we test if we were able to extract these points. If yes then this condition is true
                            If (vntPerpLinePts.Length = 2) Then
                                'Now we necessarily have the perpendicular line So we create a reference 
                                'to the distance from the line to the point
                                bFeatureFound = True
                                ' The perpendicular distance is read from the point's features,
                                ' with the line as their reference. This is the reverse of the
                                ' Par1-to-Par2 reference set above, so the reference is cleared
                                ' again once the value is taken.
                                Dim pFeatures2 As McFeatures = Par2.GetFeatures.GetFeatures(Par2.FeatureIndex)
                                Dim pRefFeatures2 As McRefFeatures = pFeatures2.Reference
                                ' Add the reference
                                pRefFeatures2.ReferenceFeature = Par1.GetFeatures.GetFeatures(Par1.FeatureIndex)
                                ' Retrieve the distance
                                resLines = pRefFeatures2.mlRefPerpDistanceAsLine.Value
                                ' Clean up the reference
                                pFeatures2.Reset()

                            End If
                        End If
                        If (Par2.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) AndAlso (Par1.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfPoint) Then
                            'To check if this perpendicular line exists, we follow this process.
                            'First we try to obtain the starting and end point of the first feature
                            Dim vntPerpLinePts As SINGLEPOINT()
                            vntPerpLinePts = Nothing
                            Par2.GetFeatures.GetFeaturePoints(Par2.FeatureIndex, vntPerpLinePts)
                            'Now we test if we were able to extract these points. If yes then this condition is true
                            If (vntPerpLinePts.Length = 2) Then
                                'Now we necessarily have the perpendicular line
                                ' Retrieve the distance
                                bFeatureFound = True
                                ' Here Par1 is the point and Par2 the line, so the reference
                                ' already set on Par1 has the right direction.
                                resLines = pRefFeatures.mlRefPerpDistanceAsLine.Value
                            End If
                        End If
                        'Check whether a perpendicular distance was found - if not no sense in creating anything
                        If bFeatureFound = False Then
                            resLines = pRefFeatures.mlRefMinDistanceAsLine.Value
                        End If
                    End If
                Case McMeasurements.enumMMTools.mmtMaxDist
                    If m_bIsLine Then
                        resLines = pRefFeatures.mlRefMaxGapAsLine.Value
                    Else
                        resLines = pRefFeatures.mlRefMaxDistanceAsLine.Value
                    End If
            End Select

            ' Bugfix 4754
            If (resLines.Count = 1) Then
                Dim vntLineCoords As Object = Nothing
                resLines.GetFeaturePoints(0, vntLineCoords)
                ' A result line holding a single point is rebuilt as two points, so it always
                ' leaves here with at least two. The second point is 0.0001 to the right: (10, 20)
                ' becomes (10, 20) and (10.0001, 20).
                If (UBound(vntLineCoords) = 0) Then
                    ' Convert the line into a polyline
                    Dim vntCoords(1) As SINGLEPOINT
                    vntCoords(0) = vntLineCoords(0)
                    vntCoords(1) = vntLineCoords(0)
                    vntCoords(1).x = vntCoords(1).x + 0.0001
                    resLines.SetFeaturePoints(0, vntCoords)
                End If
            End If


            ' Clean up the reference
            pFeatures.Reset()

        Catch ex As Exception
            ' Errors are reported and not rethrown, so resLines may already hold a partly built
            ' result.
            g_pApp.ShowError("Error in procedure CreateDistMeasurement of Module modGlobals", ex, "", 0, 0)
        End Try

    End Sub

    ' Simply returns the StartPoint or EndPoint of the passed line as point
    '------------------------------------------------------------------------------------------
    Public Sub CreatePointMeasurement(ByVal FeatureType As McMeasurements.enumMMTools _
                                      , ByRef Par1 As McMMSubFeature _
                                      , ByRef resPoints As McPoints)
        Try
            Dim pFeatures As McFeatures = Par1.GetFeatures.GetFeatures(Par1.FeatureIndex)

            ' The mask keeps only the low three bits, so extra flags set above them do not stop
            ' the type from matching.
            Select Case Par1.FeatureType And 7 '7 to clean up line type

                Case McMMSubFeature.mcmmsfTypes.mcmmsfPoint
                    resPoints = pFeatures.Duplicate()

                Case McMMSubFeature.mcmmsfTypes.mcmmsfLine
                    Select Case FeatureType
                        Case McMeasurements.enumMMTools.mmtFirstPt
                            resPoints = pFeatures.mpLnStartAsPoint.Value

                        Case McMeasurements.enumMMTools.mmtLastPt
                            resPoints = pFeatures.mpLnEndAsPoint.Value

                        Case McMeasurements.enumMMTools.mmtCenterPt
                            resPoints = pFeatures.mpLnPositionAsPoint.Value

                    End Select

                Case McMMSubFeature.mcmmsfTypes.mcmmsfRegion
                    ' Create points
                    Dim vntPtCoords As Object = Nothing

                    Select Case FeatureType
                        Case McMeasurements.enumMMTools.mmtFirstPt
                            Dim NrPts As Long = pFeatures.GetFeaturePoints(0, vntPtCoords)
                            ' resPoints is written into and not replaced here, so the caller must
                            ' pass an existing collection.
                            resPoints.SetFeaturePoints(0, vntPtCoords(0))

                        Case McMeasurements.enumMMTools.mmtLastPt
                            Dim NrPts As Long = pFeatures.GetFeaturePoints(0, vntPtCoords)
                            ' NrPts is the number of outline points returned, so NrPts - 1 is the
                            ' index of the last vertex.
                            resPoints.SetFeaturePoints(0, vntPtCoords(NrPts - 1))

                        Case McMeasurements.enumMMTools.mmtCenterPt
                            resPoints = pFeatures.mpRgnCentroidAsPoint.Value

                    End Select

            End Select

        Catch ex As Exception
            g_pApp.ShowError("Error in procedure CreatePointMeasurement of Module modGlobals", ex, "", 0, 0)
        End Try

    End Sub
#End Region

    ''Adds User-Defined Features to specified feature collection
    ''at position 'StartDestIndex', and returns the number of appended features
    Function AppendFeatures(ByRef srcFeatures As McFeatures, ByRef destFeatures As McFeatures, _
  Optional ByVal StartSrcIndex As Integer = 0, Optional ByVal StartDestIndex As Integer = -1, _
  Optional ByVal NItems As Integer = -1, Optional ByVal bConvertToEllipse As Boolean = False) As Integer

        Dim i As Integer
        Dim nIndex As Integer
        Dim lIndexes() As Integer
        Dim dCenterX As Double
        Dim dCenterY As Double
        Dim dMajorAxis As Double
        Dim dMinorAxis As Double
        Dim dAngle As Double

        On Error GoTo ErrHandler

        If srcFeatures Is Nothing Then Exit Function

        ' The return value is set before the early exits. The merge path reports the full source
        ' count, and an empty source reports 0.
        AppendFeatures = srcFeatures.Count

        If srcFeatures.Count = 0 Then Exit Function

        'If StartIndex is not specified, then FeaturesCount is the start of the index
        If StartDestIndex < 0 Then
            'If NItems is not specified (=-1), then all features can be appended
            If NItems <= 0 Then
                'If I need to shift features 
                destFeatures.OptionFlags(mcOptionFlags.mcOptionFlagSkipNewItems Or mcOptionFlags.mcOptionFlagSkipReferences) = mcOptionFlags.mcOptionFlagSkipNewItems Or mcOptionFlags.mcOptionFlagSkipReferences
                'if some features are rejected then don't include the rejection criteria anymore
                destFeatures.Merge(srcFeatures)
                Exit Function
            Else
                If Not bConvertToEllipse Then
                    ReDim lIndexes(NItems - 1)
                    For i = 0 To NItems - 1
                        lIndexes(i) = StartSrcIndex + i
                    Next i
                    ' This appends the selected source features to the caller's destFeatures.
                    ' With StartSrcIndex 2 and NItems 3, the source indexes taken
                    ' are 2, 3 and 4.
                    destFeatures.Merge(srcFeatures.GetFeatures(lIndexes))

                    AppendFeatures = NItems
                    Exit Function
                End If
            End If
            'we have to overwrite features starting at
            ' the feature count +1
            nIndex = destFeatures.Count
        Else
            nIndex = StartDestIndex
        End If

        'otherwise has to convert the features according to the specified indexes
        '----- Do not assume that skipped features are contiguous:
        'must use merge and have given a name for each stored feature !!!!
        AppendFeatures = 0

        'Second option:
        For i = StartSrcIndex To srcFeatures.Count - 1

            Dim vntPtCoords As Object = Nothing

            ' NItems counts down once per copied feature. When NItems is -1 it goes -2, -3 and so
            ' on and never reaches 0, so every source feature from StartSrcIndex on is copied. A
            ' positive value stops after that many features.
            If NItems = 0 Then Exit Function

            If bConvertToEllipse Then

                srcFeatures.GetEllipse(i, dCenterX, dCenterY, dMajorAxis, dMinorAxis, dAngle)
                If srcFeatures.Type(i) <> McFeaturesType.mcFeatureTypeRgnEllipseExc Then
                    ' The skip-non-valid-region flag is set per feature. It is on only for the
                    ' excluded-ellipse type.
                    destFeatures.OptionFlags(mcOptionFlags.mcOptionFlagSkipNonValidRegion) = 0
                Else
                    destFeatures.OptionFlags(mcOptionFlags.mcOptionFlagSkipNonValidRegion) = mcOptionFlags.mcOptionFlagSkipNonValidRegion
                End If
                ' With bConvertToEllipse set, destFeatures must be a region collection for this
                ' cast to succeed.
                CType(destFeatures, McRegions).SetEllipse(nIndex, dCenterX, dCenterY, dMajorAxis, dMinorAxis, dAngle)

            Else

                srcFeatures.GetFeaturePoints(i, vntPtCoords)
                destFeatures.SetFeaturePoints(nIndex, vntPtCoords)

            End If

            nIndex = nIndex + 1
            NItems = NItems - 1
            AppendFeatures = AppendFeatures + 1

        Next i

        ' Exit Function keeps the normal path from running into the error handler.
        On Error GoTo 0
Exit Function

ErrHandler:
        g_pApp.ShowError("Error in procedure AppendFeatures of Class Module McMeasurements", Err, "", 0, 0)
    End Function

    ' Removes the last N items from the specified collection
    '-------------------------------------------------------
    Sub RemoveLastFeatures(ByRef srcFeatures As Object, ByVal NItems As Integer)

        Dim I As Integer

        If srcFeatures Is Nothing Then Exit Sub
        If NItems = 0 Then Exit Sub
        ' If the collection holds fewer items than asked for, nothing is removed at all. A
        ' negative NItems also removes nothing, because the loop does not run.
        If srcFeatures.Count < NItems Then Exit Sub

        For I = 1 To NItems
            ' Count is read again on every pass, so each call removes whatever is currently last.
            srcFeatures.RemoveFeature(srcFeatures.Count - 1)
        Next


    End Sub

    ' Fix xy coordinates, will return the points listed on the new
    ' coordinates
    '-------------------------------------------------------
    Function AutoLockXY(ByRef Image As McImage, ByVal X As Integer, ByVal Y As Integer, ByVal SearchRadius As Integer, _
              ByVal method As McMMOptions.mcmmSnapMethods, ByRef OutPoint As SINGLEPOINT, ByRef EdgeLine As Object) As Boolean

        Dim l_pImage As McImage = Image
        Dim pTmp As McImage

        ' Calculate the search region
        '----------------------------------------------------------
        Dim SearchRegion As LONGRECT

        ' The search box is clipped to the image. With X = 5, SearchRadius = 20 and a width of
        ' 640, left becomes 0 and right 25.
        SearchRegion.left = Math.Max(X - SearchRadius, 0)
        SearchRegion.top = Math.Max(Y - SearchRadius, 0)
        SearchRegion.right = Math.Min(X + SearchRadius, l_pImage.Width - 1)
        SearchRegion.bottom = Math.Min(Y + SearchRadius, l_pImage.Height - 1)

        ' Check the sizes
        If (SearchRegion.right - SearchRegion.left < 8 Or SearchRegion.bottom - SearchRegion.top < 8) Then
            ' A box narrower than 8 pixels in either direction returns False and leaves OutPoint
            ' unchanged.
            Exit Function
        End If

        ' Assemble and return the image
        '----------------------------------------------------------
        Dim Access As McRegionAccess = l_pImage.CreateRegionAccessEx(CType(5, mcImageQuickTypes), _
              -1, -2, SearchRegion, _
              CType(1, mcRegionAccessMode))
        ' The temporary image covers only the search box. SearchRegion is passed on with it, so
        ' its position within the full image stays known.
        pTmp = Access.CreateImage(CType(12, mcImageCreateFlags))

        Dim Origin As SINGLEPOINT

        ' Determine new origin
        Origin.x = X
        ' The origin stays in full-image coordinates, not coordinates relative to the box.
        Origin.y = Y

        AutoLockXY = AutoLock(method, l_pImage, pTmp, SearchRegion, Origin, OutPoint, EdgeLine)

    End Function

End Module
