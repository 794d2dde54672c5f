' Snaps measurement lines and circles to nearby intensity edges in the active image.
' GetProfilePointsStep1 prepares an empty copy of a feature and a pair of rising/falling edge
' detectors. GetLineEdgePoints and GetCirclePoints then lay short caliper segments across the
' expected line or around a point, and pass each segment to GetProfilePointsStep2 to collect edge
' hits with their scores. The line path fits a best line through selected hits and refines its two
' ends with AdjustLineEnds. The circle path, driven by FindCircleAroundPoint, fits a circle and
' writes it into a region collection. All of them share the global application object, the active
' image and gManualMeasurements.
Option Strict Off
Option Explicit On

Imports QuavoFen.IQL

Partial Module modGlobals

#Region "Ribbon Methods"

    ''' <summary>
    ''' Adjust Edges to the  proper location. This routine must be called after GetLineEdgePoints.
    ''' If edges are not adjusted, the original points will remain in NewPoints
    ''' </summary>
    ''' <param name="matchLen"></param>
    ''' <param name="pFeatures"></param>
    ''' <param name="SnapRadius"></param>
    ''' <param name="CaliperW"></param>
    ''' <param name="vPoints"></param>
    ''' <param name="NewPoints"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AdjustLineEnds(ByVal matchLen As Integer, _
                                   ByRef pFeatures As Features.McFeatures, _
                                   ByVal SnapRadius As Double, _
                                   ByVal CaliperW As Short, _
                                   ByRef vPoints As Object, _
                                   ByRef NewPoints As Object) As Integer

        ' Lays a short search segment along the line's own direction through each endpoint and
        ' keeps the first edge found on it. It returns how many ends moved (0 to 2).
        Const cFuncName As String = "AdjustLineEnds"

        Dim NumPoints As Integer
        Dim Index As Integer = 0
        Dim Axis As ObjectManager.SINGLEPOINT
        Dim SignAdj As ObjectManager.SINGLEPOINT
        Dim Adj As ObjectManager.SINGLEPOINT
        Dim tempPoints(1) As ObjectManager.SINGLEPOINT
        Dim cPoints(1) As ObjectManager.SINGLEPOINT
        Dim tRescaledPoints(1) As ObjectManager.SINGLEPOINT
        Dim SignRadius As Double
        Dim AdjRadius As Double

        Dim axisScale As Double

        ' Both radii equal SnapRadius, so each search segment extends the same distance on either
        ' side of its endpoint.
        SignRadius = SnapRadius
        AdjRadius = SnapRadius

        Axis.x = vPoints(1).X - vPoints(0).X
        Axis.y = vPoints(1).Y - vPoints(0).Y

        ' Find the axis length
        axisScale = Math.Sqrt(Axis.x * Axis.x + Axis.y * Axis.y)
        ' For a zero-length line it returns 0 before writing NewPoints, so the caller's values
        ' stay as they were.
        If axisScale = 0 Then Return Index

        Axis.x = CSng(Axis.x / axisScale)
        Axis.y = CSng(Axis.y / axisScale)

        ' Worked example: for vPoints (0,0) to (10,0) and SnapRadius 3, the unit axis is (1,0),
        ' SignAdj is (3,0) and Adj is (-3,0).
        SignAdj.x = CSng(Axis.x * SignRadius)
        SignAdj.y = CSng(Axis.y * SignRadius)
        Adj.x = CSng(-Axis.x * AdjRadius)
        Adj.y = CSng(-Axis.y * AdjRadius)

        ' The start segment runs from (-3,0) to (3,0) in the example, moving inward along the
        ' line.
        tempPoints(0).x = CSng(vPoints(0).X + Adj.x)
        tempPoints(0).y = CSng(vPoints(0).Y + Adj.y)
        tempPoints(1).x = CSng(vPoints(0).X + SignAdj.x)
        tempPoints(1).y = CSng(vPoints(0).Y + SignAdj.y)

        ' The end segment is built in reverse, from (13,0) to (7,0), so it also scans from outside
        ' the line toward its middle.
        cPoints(0).x = CSng(vPoints(1).X - Adj.x)
        cPoints(0).y = CSng(vPoints(1).Y - Adj.y)
        cPoints(1).x = CSng(vPoints(1).X - SignAdj.x)
        cPoints(1).y = CSng(vPoints(1).Y - SignAdj.y)

        ' Only the first rescaled point is used. tRescaledPoints is reused for the second end, so
        ' the first end must be copied out before the next call.
        Dim counts As Integer = GetProfilePoints(CaliperW, CShort(matchLen), pFeatures, tempPoints, tRescaledPoints, True)

        NumPoints = 0
        ' First Point
        If counts > 0 Then
            NewPoints(0) = tRescaledPoints(0)
            NumPoints += 1
        Else
            ' When no edge is found, the original endpoint is copied, so NewPoints always holds
            ' two usable points after the axis check.
            NewPoints(0) = vPoints(0)
        End If

        counts = GetProfilePoints(CaliperW, CShort(matchLen), pFeatures, cPoints, tRescaledPoints, True)
        If counts > 0 Then
            NewPoints(1) = tRescaledPoints(0)
            NumPoints += 1
        Else
            NewPoints(1) = vPoints(1)
        End If

        Return NumPoints

    End Function

    ''' <summary>
    ''' Get Edge Points
    ''' </summary>
    ''' <param name="opt"></param>
    ''' <param name="pFeatures"></param>
    ''' <param name="p1"></param>
    ''' <param name="p2"></param>
    ''' <param name="Radius"></param>
    ''' <param name="NSteps"></param>
    ''' <param name="OutPoints"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLineEdgePoints(ByVal opt As McMMOptions, _
                                      ByRef pFeatures As Features.McFeatures, _
                                      ByRef p1 As ObjectManager.SINGLEPOINT, _
                                      ByRef p2 As ObjectManager.SINGLEPOINT, _
                                      ByVal Radius As Double, ByVal NSteps As Long, _
                                      ByRef OutPoints() As ObjectManager.SINGLEPOINT) As Long

        ' Samples edges on calipers perpendicular to the p1-p2 line, fits a line through a subset
        ' of them, and then snaps that line's ends with AdjustLineEnds.
        Const cFuncName As String = "GetLineEdgePoints"

        Dim angle As Double
        Dim tmpPoint As ObjectManager.SINGLEPOINT
        Dim j As Integer
        Dim i As Integer

        Dim AllPoints2 As Features.McPoints = g_pApp.CreateOperator("McPoints", g_ActiveImage(False), "")
        Dim Axis As ObjectManager.SINGLEPOINT
        Dim perpSlope As Double

        'find the line on which we will be finding points
        Axis.x = p2.x - p1.x
        Axis.y = p2.y - p1.y

        'find the slope of the perpendicular line
        If Axis.y <> 0 Then
            ' The perpendicular slope is the negative reciprocal of the line's slope. For a
            ' horizontal line (Axis.y = 0) a large slope stands in, so the atan below gives nearly
            ' pi/2, which is a vertical caliper.
            perpSlope = -Axis.x / Axis.y
        Else
            perpSlope = 100000
        End If

        'find the angle which the line makes with the x axis in radians.
        angle = System.Math.Atan(perpSlope)

        Dim points() As ObjectManager.SINGLEPOINT
        Dim scales(1) As Double
        Dim perpPoints As Features.McPoints
        Dim pPoint() As ObjectManager.SINGLEPOINT
        Dim numExtraneousPoints As Integer
        Dim lineAsLines As Features.McLines

        'find perpendicular lines that are equally spaced
        Dim list As New List(Of DoubleInt)
        Dim linePoints As Features.McLines = Nothing
        Dim mCollection As Collection = Nothing
        ' The line template and edge detectors are built once and then reused for every caliper in
        ' the loop.
        GetProfilePointsStep1(pFeatures, linePoints, mCollection, opt.CaliperWidth, opt.CaliperMatchLength)
        For i = 1 To NSteps - 1
            ' Caliper centres lie at i/NSteps along the line. With NSteps = 4 they fall at 1/4,
            ' 1/2 and 3/4, so the endpoints themselves are not sampled.
            Dim lX As Double = p1.x + ((Axis.x / NSteps) * i)
            Dim lY As Double = p1.y + ((Axis.y / NSteps) * i)
            points = New ObjectManager.SINGLEPOINT(1) {}
            ' Each caliper is centred on the line, has half-length Radius, and runs along the
            ' perpendicular direction.
            points(0).x = CSng(lX + Radius * System.Math.Cos(angle))
            points(0).y = CSng(lY + Radius * System.Math.Sin(angle))
            points(1).x = CSng(lX - Radius * System.Math.Cos(angle))
            points(1).y = CSng(lY - Radius * System.Math.Sin(angle))

            pPoint = New ObjectManager.SINGLEPOINT(1) {}
            Dim tCounts As Long = GetProfilePointsStep2(linePoints, mCollection, points, pPoint, True, scales)
            ' At most one edge per caliper is kept: the first hit, or none when tCounts is 0.
            For j = 0 To System.Math.Min(1, tCounts) - 1
                'rescale the left endpoints back to normal
                tmpPoint.x = pPoint(j).x
                tmpPoint.y = pPoint(j).y

                ' Each hit's score is paired with its index in AllPoints2, so the index survives
                ' the sort below.
                list.Add(New DoubleInt(scales(j), AllPoints2.Count))
                AllPoints2.SetFeaturePoints(AllPoints2.Count, tmpPoint)
            Next
        Next

        Dim tCount1 As Integer = AllPoints2.Count
        If tCount1 = 0 Then Return 0

        ' After sorting, the loop below takes entries from the front of DoubleInt's ordering.
        list.Sort()

        perpPoints = g_pApp.CreateOperator("McPoints", g_ActiveImage(False), "")

        ' find 50% of the good segments to chop off 
        numExtraneousPoints = System.Math.Max(1, (list.Count - 1) / 2)

        'make sure we have enough points to remove
        If numExtraneousPoints >= list.Count Then numExtraneousPoints = list.Count - 1

        ' The loop is inclusive, so numExtraneousPoints + 1 sorted hits are copied. For example, 6
        ' hits give 3 points for the fit.
        For i = 0 To numExtraneousPoints

            Dim di As DoubleInt = list(i)
            j = di.i

            AllPoints2.GetFeaturePoints(j, tmpPoint)
            perpPoints.SetFeaturePoints(perpPoints.Count, tmpPoint)
        Next

        ' The fit may discard up to 60% of the selected points as outliers.
        perpPoints.mlPtBestFitLineAsLine.OutliersFraction = 0.6

        ' Duplicate takes a standalone copy of the fitted line, so it no longer depends on the
        ' perpPoints measurement.
        lineAsLines = perpPoints.mlPtBestFitLineAsLine.Value.Duplicate
        If lineAsLines.Count > 0 Then
            Dim points2 As Object = Nothing

            lineAsLines.GetFeaturePoints(0, points2)
            Dim pPoints2(1) As ObjectManager.SINGLEPOINT
            ' The fitted line and each original endpoint are passed to GetPointOnLine to get the
            ' new end positions.
            GetPointOnLine(points2, p1, pPoints2(0))
            GetPointOnLine(points2, p2, pPoints2(1))
            ' The snap radius sets both the search length and the caliper width. A radius of 5
            ' gives a width of 10.
            Dim error1 As Integer = AdjustLineEnds(CInt(opt.CaliperMatchLength), _
                                                   pFeatures, opt.SnapRadius, CShort(opt.SnapRadius * 2), pPoints2, OutPoints)
            ' A positive result means AdjustLineEnds has already written OutPoints. Otherwise the
            ' fitted ends are used unchanged and reported as 2 points.
            If error1 > 0 Then
                Return error1
            Else
                OutPoints = pPoints2
                Return 2
            End If
        End If
        ' If no line could be fitted, 0 is returned and OutPoints is left as it was.
        Return 0
    End Function


    ''' <summary>
    ''' Search within a radius and return the best matching edges.
    ''' </summary>
    ''' <param name="opt"></param>
    ''' <param name="p"></param>
    ''' <param name="mcRegions"></param>
    ''' <param name="Index"></param>
    ''' <param name="bIterative"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindCircleAroundPoint(ByVal opt As McMMOptions,
                               ByVal p As ObjectManager.SINGLEPOINT,
                               ByRef mcRegions As Features.McRegions,
                               ByVal Index As Integer,
                               ByVal bIterative As Boolean) As Boolean

        ' Finds edges around p and fits a circle through them, optionally refining once from the
        ' fitted centre. On success it stores the ellipse at Index in mcRegions.
        Const cFuncName As String = "FindCircleAroundPoint"

        Dim cX As Double, cY As Double, cW As Double, cH As Double, cAngle As Double
        Dim AllPoints1 As Features.McPoints
        Dim cRegions As Features.McRegions
        Dim radii As New Collection

        AllPoints1 = g_pApp.CreateOperator("McPoints", g_ActiveImage(False), "")

        Do
            Dim tImage As Engine.McImage = g_ActiveImage(False)
            ' A percentage of 100 makes GetCirclePoints hand back its whole point set, which
            ' replaces the AllPoints1 reference.
            If GetCirclePoints(opt.CaliperWidth, CInt(opt.CaliperMatchLength), tImage, p, opt.SnapRadius, opt.SnapCircleCalipers, 100, AllPoints1) = 0 Then Return False

            AllPoints1.mrPtBestFitCircleAsRegion.OutliersFraction = 0.6

            ' Up to 60% of the edge points may be rejected as outliers before the circle is
            ' fitted.
            cRegions = AllPoints1.mrPtBestFitCircleAsRegion.Value.Duplicate

            ' The centre of the first fitted ellipse becomes the search point for the next pass. p
            ' is passed ByVal, so the caller's point is not moved.
            cRegions.GetEllipse(0, cX, cY, cW, cH, cAngle)
            p.x = CSng(cX)
            p.y = CSng(cY)
            ' The points are cleared so that a second pass does not mix in edges found around the
            ' old centre.
            AllPoints1.Reset()

            ' The flag toggles to control the number of passes. Starting True, the first pass sets
            ' it False and the loop repeats; the second pass sets it True and the loop exits.
            ' Starting False, only one pass runs.
            bIterative = Not (bIterative)
        Loop While Not bIterative
        ' Only the last pass's ellipse is written. An early return False leaves mcRegions
        ' unchanged.
        mcRegions.SetEllipse(Index, cX, cY, cW, cH, cAngle)

        Return True

    End Function


    ''' <summary>
    ''' Get circle points
    ''' </summary>
    ''' <param name="w"></param>
    ''' <param name="l"></param>
    ''' <param name="Image"></param>
    ''' <param name="InPoint"></param>
    ''' <param name="Radius"></param>
    ''' <param name="NSteps"></param>
    ''' <param name="MaxEdgesPercentage"></param>
    ''' <param name="OutPoints"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCirclePoints(ByVal w As Integer, ByVal l As Integer, ByRef Image As Engine.McImage,
           ByRef InPoint As ObjectManager.SINGLEPOINT,
           ByVal Radius As Double,
           ByVal NSteps As Long,
           ByVal MaxEdgesPercentage As Integer,
           ByRef OutPoints As Features.McPoints) As Long

        ' Without gManualMeasurements no edges are searched, and 0 is returned.
        If gManualMeasurements Is Nothing Then Return 0

        Dim LinePoints As Features.McFeatures
        Dim mCollection As Collection
        Dim LinePoints1 As Features.McLines
        Dim scales() As Double
        Dim pPoint() As ObjectManager.SINGLEPOINT
        Dim slist As SortedList
        Dim i As Integer
        Dim j As Integer
        Dim tmpPoint As ObjectManager.SINGLEPOINT
        Dim angle As Double
        Dim tPoints() As ObjectManager.SINGLEPOINT
        Dim cnt As Long
        Dim AllPoints As Features.McPoints

        ' This fresh lines operator on Image only serves as the template that
        ' GetProfilePointsStep1 duplicates and empties.
        LinePoints = g_pApp.CreateOperator("McLines", Image, "")
        ReDim scales(1)

        slist = New SortedList
        AllPoints = g_pApp.CreateOperator("McPoints", g_ActiveImage(False), "")

        LinePoints1 = Nothing
        mCollection = Nothing

        'Get profile point list
        GetProfilePointsStep1(LinePoints, LinePoints1, mCollection, CShort(w), CShort(l))

        For i = 0 To NSteps - 1
            ReDim tPoints(1)
            ' Angles cover 0 to just under 3.14 (for example 0, 0.785, 1.57 and 2.355 with NSteps
            ' = 4). Each segment is a full diameter, so both halves of the circle are covered.
            angle = (i * 3.14) / NSteps
            tmpPoint.x = CSng(Radius * System.Math.Cos(angle))
            tmpPoint.y = CSng(Radius * System.Math.Sin(angle))
            ' Each segment runs from one side of InPoint through it to the opposite side, with
            ' half-length Radius.
            tPoints(0).x = InPoint.x + tmpPoint.x
            tPoints(0).y = InPoint.y + tmpPoint.y
            tPoints(1).x = InPoint.x - tmpPoint.x
            tPoints(1).y = InPoint.y - tmpPoint.y

            ReDim pPoint(1)

            'Get the profile scan
            cnt = GetProfilePointsStep2(LinePoints1, mCollection, tPoints, pPoint, False, scales)

            For j = 0 To cnt - 1
                'rescale the left endpoints back to normal
                tmpPoint.x = pPoint(j).x
                tmpPoint.y = pPoint(j).y

                ' The SortedList keys on score. When two hits share a score, only the first index
                ' is recorded, though both points are still added to AllPoints.
                If Not (slist.ContainsKey(scales(j))) Then slist.Add(scales(j), AllPoints.Count)
                AllPoints.SetFeaturePoints(AllPoints.Count, tmpPoint)

            Next
        Next

        'Remove % of extraneous edges
        If MaxEdgesPercentage < 100 Then
            Dim inext As IList
            Dim tFeatureIndex As Integer

            ' The values come back in ascending score order, so the loop reads from the end to
            ' take the highest-scoring hits first.
            inext = slist.GetValueList
            ' With 11 recorded scores and 50%, i runs from 0 to 5, which copies the 6
            ' highest-scoring points.
            For i = 0 To CInt((inext.Count - 1) * (MaxEdgesPercentage / 100#))
                tFeatureIndex = CInt(inext(inext.Count - 1 - i))
                AllPoints.GetFeaturePoints(tFeatureIndex, tmpPoint)
                ' Points are appended after anything already in the caller's OutPoints.
                OutPoints.SetFeaturePoints(OutPoints.Count, tmpPoint)
            Next
        Else
            ' At 100% or more, the caller's reference is replaced by the full point set, so every
            ' hit, including ones with duplicate scores, is returned.
            OutPoints = AllPoints
        End If

        Return OutPoints.Count
    End Function

    ''' <summary>
    ''' Setup the profile paramets for current image environment
    ''' </summary>
    ''' <param name="mclineprofilesT"></param>
    ''' <remarks></remarks>
    Private Sub luSetupProfileParameters(ByVal mclineprofilesT As Features.McLineProfiles)

        ' Configures the profiles to sample raw, uncalibrated intensities at one uncalibrated
        ' length unit per sample.
        Dim mclineprofiles As Features.McLineProfiles = mclineprofilesT

        mclineprofiles.Interpretation = Engine.mcInterpretation.mcInterpretationRaw
        mclineprofiles.CalibratedIntensity = False
        mclineprofiles.SampleMode = Features.mcLineProfilesSampleModes.mcLineProfilesSampleModeSizeDefined
        mclineprofiles.CalibratedLength = False
        mclineprofiles.LengthPerSampleDesired = 1
        ' This clears only the local reference; the settings stay on the object that was passed
        ' in.
        mclineprofiles = Nothing

    End Sub

    ''' <summary>
    ''' Add Edge Detector to Collection with Default Profile Match Length
    ''' </summary>
    ''' <param name="EdgeDetectors"></param>
    ''' <param name="sName"></param>
    ''' <param name="sLabel"></param>
    ''' <param name="sKey"></param>
    ''' <param name="lColor"></param>
    ''' <param name="eType"></param>
    ''' <param name="bActive"></param>
    ''' <param name="w"></param>
    ''' <param name="l"></param>
    ''' <remarks></remarks>
    Public Sub AddEdgeDetector(ByVal EdgeDetectors As Collection,
                          ByVal sName As String, ByVal sLabel As String, ByVal sKey As String,
                          ByVal lColor As Integer, ByVal eType As Features.mcProfileEdgeFindingMethod,
                          ByVal bActive As Boolean,
                          ByVal w As Short, ByVal l As Short)
        ' Creates a detector, keys it by sKey, and adds it to the caller's collection.
        Dim aEdgeDetector As EdgeDetector

        aEdgeDetector = New EdgeDetector
        aEdgeDetector.Init(sName, sLabel, lColor, eType, bActive)
        aEdgeDetector.Key = sKey

        aEdgeDetector.ProfileWidth = w
        aEdgeDetector.MatchLength = l
        ' Match lengths below 3 are raised to 3, so a match length of 0 or 1 still gives a
        ' 3-sample match.
        If aEdgeDetector.MatchLength < 3 Then aEdgeDetector.MatchLength = 3
        ' VB Collection keys must be unique, so adding a second detector with the same sKey raises
        ' an error.
        EdgeDetectors.Add(aEdgeDetector, aEdgeDetector.Key, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' 1) Specify the EdgeDectectors used to find the edges
    ''' 2) Return a Lines Collection used to store the valid edges
    ''' 3) Set Profile Specifications(such as width, length)
    ''' </summary>
    ''' <param name="pFeatures"></param>
    ''' <param name="s_mclinesTest"></param>
    ''' <param name="EdgeDetectors"></param>
    ''' <param name="w"></param>
    ''' <param name="l"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetProfilePointsStep1(ByVal pFeatures As Features.McFeatures, ByRef s_mclinesTest As Features.McLines, ByRef EdgeDetectors As Collection, ByVal w As Short, ByVal l As Short) As Integer

        ' Outputs an emptied copy of pFeatures and a new two-detector collection through the ByRef
        ' parameters. No value is assigned, so the return is always 0.
        Dim aEdgeDetector As EdgeDetector

        ' Duplicating and then resetting gives an empty feature of the same kind, which is then
        ' assigned to the lines parameter.
        Dim tFeatures As Features.McFeatures = pFeatures.Duplicate
        tFeatures.Reset()
        s_mclinesTest = tFeatures

        ' Any collection the caller passed in is replaced, not added to.
        EdgeDetectors = New Collection

        ' Rising and falling detectors both use the same width and match length, so edges of
        ' either polarity are found on each caliper.
        AddEdgeDetector(EdgeDetectors, "Rising Edge", "R", "EdgePlus", &HFF0080, Features.mcProfileEdgeFindingMethod.mcProfileEdgeFindingMethodFirstUpwardEdge, True, w, l)
        AddEdgeDetector(EdgeDetectors, "Falling Edge", "F", "EdgeMinus", &H80FF, Features.mcProfileEdgeFindingMethod.mcProfileEdgeFindingMethodFirstDownwardEdge, True, w, l)

        For Each aEdgeDetector In EdgeDetectors
            ' The ascend weighting bit is cleared and every other weighting flag on the detector
            ' is kept.
            aEdgeDetector.WeightingFlags = CType(aEdgeDetector.WeightingFlags And (Not Features.mcProfileEdgesWeightingFlags.mcProfileEdgesWeightingAscend), Features.mcProfileEdgesWeightingFlags) Or CType(0, Features.mcProfileEdgesWeightingFlags)
        Next aEdgeDetector
    End Function

#End Region

End Module
