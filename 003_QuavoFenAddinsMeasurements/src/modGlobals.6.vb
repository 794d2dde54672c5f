' Helpers for the measurement add-in: finding profile edges along a line, showing the calibration
' dialog, running a deferred operation when a timer fires, passing dirty flags on to data windows,
' mapping measurement descriptors to images and names, and growing, shrinking or splitting region
' sets. GetProfilePoints calls GetProfilePointsStep1 and then GetProfilePointsStep2, which runs
' each active edge detector in turn and tracks the one with the highest weight. It then puts the
' two output points in the same direction as the input line. TimerFiredProc reads the shared
' gDelayedOper and gGlobKeys, always resets gDelayedOper to 0, and fires a data update. The region
' functions make a mask image of the selected features, process it, and threshold the result into
' a new McRegions.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Framework
Imports QuavoFen.Commands
Imports Extensibility
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Controls.Common.Cs
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Display.Overlays.Tools
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Filters.Volume
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.IO
Imports QuavoFen.Utilities.SystemEx
Imports Janus.Windows.GridEX


Partial Module modGlobals


#Region " Globals "

    'Global SOA events.


#End Region




#Region "Line Weight"

    ''' <summary>
    ''' Get points of profile edges along the Line. 
    ''' </summary>
    ''' <param name="s_mclinesTest">Tested line for profiles calculations </param>
    ''' <param name="EdgeDetectors"></param>
    ''' <param name="line">The line to draw profiles.</param>
    ''' <param name="OutLine">The profile edge points found along the Line.</param>
    ''' <param name="OneEdgeOnly">Edge points of only one, the best edge.</param> 
    ''' <param name="Weights">Returns the best edge weights.</param>
    ''' <returns>The number of points found.</returns>
    ''' <remarks>Line weight is used for all types of edges and profiles.
    ''' It is calculated for best edge and is applied to all edge points.</remarks>
    Public Function GetProfilePointsStep2(ByVal s_mclinesTest As McLines, ByVal EdgeDetectors As Collection, ByVal Line() As SINGLEPOINT, ByVal OutLine() As SINGLEPOINT, ByVal OneEdgeOnly As Boolean, Optional ByRef Weights() As Double = Nothing) As Integer
        ' j counts every detector in the collection, inactive ones too, so OutLine(j) and
        ' Weights(j) match the detector's position; an inactive detector leaves its slot
        ' unchanged.
        Dim j As Integer
        ' Any error jumps to EM, which shows it; the function then returns the count reached so
        ' far.
        On Error GoTo EM
        Dim s_Edge As EdgeDetector
        Dim s_WtdEdge As EdgeDetector
        GetProfilePointsStep2 = 0
        ' Line becomes feature 0 of the test line set, and every later profile and edge index 0
        ' refers to it.
        CType(s_mclinesTest, IMcLines).SetFeaturePoints(0, Line)

        Dim lnp1 As McLineProfiles = s_mclinesTest.Profiles

        luSetupProfileParameters(lnp1)

        ' The maximum starts at 0 and the comparison is strict, so only a positive weight can pick
        ' a best edge; if every weight is zero, s_WtdEdge stays Nothing.
        Dim dWtWtMax As Double = 0
        s_WtdEdge = Nothing

        Dim WtdEdgePtArray As Object, MatrixOfPts As Object

        For Each s_Edge In EdgeDetectors
            If (s_Edge.Active) Then
                Dim pes As McProfileEdges
                ' All active detectors share this one ProfileEdges object in turn, so each
                ' FindEdges overwrites the last; the detector keeps its own result by storing
                ' EdgeMcPoints.
                s_Edge.Parent = lnp1.ProfileEdges

                ' Width and parameters must be set before FindEdges, because the search reads them
                ' from the parent.
                CType(lnp1, IMcLineProfiles).VirtualWidth = s_Edge.ProfileWidth
                s_Edge.SetParametersToParent()
                CType(s_Edge.Parent, IMcProfileEdges).FindEdges()
                pes = s_Edge.Parent
                If CType(pes, IMcProfileEdges).EdgeCounts(0) > 0 Then
                    ' Weight is the weighted profile value at the first edge's distance; for
                    ' example, a first edge at distance 12 gives WeightedProfiles(0)(12).
                    s_Edge.EdgeWeight = CType(pes, IMcProfileEdges).WeightedProfiles(0)(CType(pes, IMcProfileEdges).EdgeDistances(0)(0))
                    If OneEdgeOnly Then
                        'keep calculated weight
                    Else
                        ' In multi-edge mode the first point of the first edge goes into slot j.
                        CType(CType(pes, IMcProfileEdges).EdgesAsMcPoints(0), IMcPoints).GetFeaturePoints(0, MatrixOfPts)
                        OutLine(j) = CType(MatrixOfPts(0), SINGLEPOINT)
                    End If
                    ' The count rises for each detector that finds an edge; in one-edge mode it is
                    ' replaced by 1 later only if the best edge yields a point.
                    GetProfilePointsStep2 += 1
                Else
                    s_Edge.EdgeWeight = 0F
                End If

                ' Ties keep the earlier detector, because a later one must be strictly greater.
                If dWtWtMax < s_Edge.EdgeWeight Then
                    s_WtdEdge = s_Edge
                    dWtWtMax = s_Edge.EdgeWeight
                End If
                s_Edge.EdgeMcPoints = CType(pes, IMcProfileEdges).EdgesAsMcPoints(0)

                ' When Weights is passed, it needs at least as many elements as there are
                ' detectors.
                If Not Weights Is Nothing Then Weights(j) = s_Edge.EdgeWeight
                pes = Nothing
            Else
                s_Edge.Parent = Nothing
            End If
            j += 1
        Next
        WtdEdgePtArray = Nothing

        ' In one-edge mode only slot 0 of OutLine and Weights is filled, with the best edge's
        ' point and weight.
        If OneEdgeOnly Then
            If Not s_WtdEdge Is Nothing Then
                If CType(s_WtdEdge.EdgeMcPoints, IMcPoints).GetFeaturePoints(0, WtdEdgePtArray) > 0 Then
                    OutLine(0) = CType(WtdEdgePtArray(0), SINGLEPOINT)
                    If Not Weights Is Nothing Then Weights(0) = s_WtdEdge.EdgeWeight
                    GetProfilePointsStep2 = 1
                End If
            End If
        End If

        On Error GoTo 0
        Exit Function
EM:
        g_pApp.ShowError("Error in procedure GetProfilePoint of Module modGlobals", Err)
        Exit Function
    End Function
    'Line weight is used for all types of edges and profiles.
    'It is calculated for best edge and is applied to all edge points

    Public Function GetProfilePoints(ByVal w As Short, ByVal l As Short, _
    ByVal pFeatures As McFeatures, ByVal Line() As SINGLEPOINT, _
    ByRef OutLine() As SINGLEPOINT, ByVal OneEdgeOnly As Boolean, _
    Optional ByRef Weights() As Double = Nothing) As Integer

        Dim iRetval As Integer
        Dim s_mclinesTest As McLines = Nothing
        Dim EdgeDetectors As Collection = Nothing


        ' GetProfilePointsStep2 uses both objects directly, so this call must leave them set.
        GetProfilePointsStep1(pFeatures, s_mclinesTest, EdgeDetectors, w, l)

        iRetval = GetProfilePointsStep2(s_mclinesTest, EdgeDetectors, Line, OutLine, OneEdgeOnly, Weights)


        ' Reordering needs two points and applies only to multi-edge output.
        If Not OneEdgeOnly AndAlso Not OutLine Is Nothing AndAlso OutLine.GetUpperBound(0) > 0 Then
            Try
                Dim xl, yl, xo, yo As Single
                xl = Line(1).x - Line(0).x
                yl = Line(1).y - Line(0).y
                xo = OutLine(1).x - OutLine(0).x
                yo = OutLine(1).y - OutLine(0).y
                ' If the output pair runs against the input line on either axis, the points are
                ' swapped; for example, Line (0,0)-(10,0) gives xl=10, and output (8,0),(2,0)
                ' gives xo=-6, so the product is -60 and the result becomes (2,0),(8,0).
                If xl * xo < 0 OrElse yl * yo < 0 Then
                    xo = OutLine(1).x
                    yo = OutLine(1).y
                    OutLine(1).x = OutLine(0).x
                    OutLine(1).y = OutLine(0).y
                    OutLine(0).x = xo
                    OutLine(0).y = yo
                End If
            Catch ex As Exception 'protect against possible degenerated lines
            End Try
        End If

        Return iRetval

    End Function
#End Region

#Region "Form Calibration"
    ''' <summary>
    ''' Returns True only when the dialog closes with OK, but CalibMeasure is replaced by any
    ''' non-empty measure from the dialog even when it is cancelled.
    ''' </summary>
    Function ShowCalibrationDialogM(ByVal bAutoCal As Boolean, Optional ByRef CalibMeasure As String = "", Optional ByVal MeasSf As McMMSubFeature = Nothing) As Boolean

        Dim dlg As New frmCalibrate
        Dim sCalibMeas As String
        Dim vReturn As Boolean

        dlg.SetOptionsForAutoCal(bAutoCal, CalibMeasure, MeasSf)
        vReturn = dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK
        ' The measure is read before Dispose, since the dialog is unusable after it.
        sCalibMeas = dlg.GetCalibMeasure
        dlg.Dispose()
        If sCalibMeas.Length > 0 Then CalibMeasure = sCalibMeas
        Return vReturn
    End Function
#End Region
#Region " TimerFiredProc "
    'This is the procedure that is called after the gDelayTimer has elapsed.
    Public Sub TimerFiredProc()
        Dim pMDfirst As McMMData = Nothing
        pMDfirst = GetMD(g_ActiveImage(False), True)

        If Not gDelayTimer Is Nothing Then
            ' The timer is stopped so this deferred work runs once each time it is armed.
            gDelayTimer.Enabled = False
            gDelayTimer.Stop()
        End If
        If Not pMDfirst Is Nothing Then
            Dim keys As Object
            Dim s_sf As McMMFeature

            ' gDelayedOper selects the work: 2 rebuilds each feature keyed in gGlobKeys, 3 marks
            ' all measurements dirty, 4 opens the data table; any other value does nothing.
            Select Case gDelayedOper
                Case 2

                    For Each keys In gGlobKeys
                        s_sf = pMDfirst.Item(keys)

                        If Not s_sf Is Nothing Then
                            ' The flag stays True only while Rebuild and SelectCurrentTool run.
                            m_IgnoreChangeToolNotifications = True
                            s_sf.Rebuild()
                            pMDfirst.SelectCurrentTool()
                            m_IgnoreChangeToolNotifications = False
                        End If
                    Next keys
                    ' All keys are cleared, including keys for which no feature was found.
                    gGlobKeys.Clear()

                Case 3
                    pMDfirst.SetDirtyMeas(McMMData.enumSFDirtyFlags.sfdfAll)

                Case 4
                    OpenDataTable()
                Case Else
            End Select
        End If

        ' The pending operation is reset even when there was no active data, so it is dropped.
        gDelayedOper = 0

        ' The update fires whichever operation ran, even when none did.
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
        gManualMeasurements.OnCollectData()

    End Sub
    Sub OpenDataTable()
        ' Runs the data table gadget command with CheckState='1' as its argument.
        g_pApp.Commands.Item("Measure.Measurements.Gadgets.DataTable").Execute("CheckState='1'")
    End Sub

    Public Sub FormTimerFired(ByVal sender As Object, ByVal e As System.EventArgs)
        TimerFiredProc()
    End Sub

#End Region

#Region " UpdateDataWindowsIfNecessary "


    Public Sub UpdateDataWindowsIfNecessary(ByVal opt As QuavoFen.Addins.Measurements.McMMOptions, ByVal DirtyFlags As McMMData.enumSFDirtyFlags)
        Dim iTotalDirtyFlags As McMMData.enumSFDirtyFlags
        ' The caller's flags and the options' pending flags are combined with a bitwise Or.
        iTotalDirtyFlags = DirtyFlags Or opt.GetDirty()

        ' Only options whose parent is McMMData pass flags on, but the options' dirty state is
        ' reset in every case.
        If opt.ParentClassName = GetType(McMMData).ToString Then
            ' The data is checked with the second argument False before it is fetched with True.
            If Not GetMD(Nothing, False) Is Nothing Then GetMD(Nothing, True).SetDirtyMeas(iTotalDirtyFlags)
            modGlogbals2.UpdateData(Globals.eChangeFlags.View, Globals.eSource.AnyWindow, iTotalDirtyFlags)
        End If
        opt.ResetDirty(McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub

#End Region

#Region " "

    Public Function IsPanelVisible(ByVal sKey As String) As Boolean

        ' A panel counts as visible when any control is registered under the key.
        Return Not g_pAppVar.Panels.Control(sKey) Is Nothing
    End Function

#End Region

#Region "global utility functions"
    Public Function GetCartoonRaw(ByVal vDescr As MeasDescriptor) As System.Drawing.Image
        Dim var As System.Drawing.Image
        ' "UseCartoon" means the picture is on the descriptor: Nothing gives the placeholder, a
        ' .NET Image is returned as it is, and anything else is treated as a COM IPictureDisp and
        ' built from its bitmap handle.
        If vDescr.ImageName = "UseCartoon" Then
            If vDescr.VarCartoon Is Nothing Then
                Return My.Resources.McNoImage
            Else
                var = TryCast(vDescr.VarCartoon, System.Drawing.Image)
                If Not var Is Nothing Then
                    Return var
                Else
                    Return System.Drawing.Image.FromHbitmap(CType(CType(vDescr.VarCartoon, stdole.IPictureDisp).Handle, IntPtr))
                End If
            End If

        ElseIf Len(vDescr.ImageName) > 0 Then
            ' Unknown or empty names fall through to the placeholder image at the end.
            Select Case vDescr.ImageName
                Case "mAnAngle" : Return My.Resources.McAnAngle
                Case "mNoImage" : Return My.Resources.McNoImage
                Case "mBfMin" : Return My.Resources.MCBfMin
                Case "mBfMax" : Return My.Resources.McBfMax
                Case "mBfMean" : Return My.Resources.McBfMean
                Case "mBfRMSE" : Return My.Resources.McBfRMSE
                Case "mAnCenterX" : Return My.Resources.McAnCenterX
                Case "mAnCenterY" : Return My.Resources.McAnCenterY
                Case "mAnRadius" : Return My.Resources.McAnRadius
                Case "mAnyClass" : Return My.Resources.McAnyClass
                Case "mAnyClassName" : Return My.Resources.McAnyClassName
                Case "mAnyParentName" : Return My.Resources.McAnyParentName
                Case "mRgnPercentParentArea" : Return My.Resources.McRgnPercentArea
            End Select
        End If
        Return My.Resources.McNoImage
    End Function
    ''' <summary>
    ''' Measurement types not listed return an empty string.
    ''' </summary>
    Public Function GetMeasTypeName(ByVal nInd As MeasTypeIndex) As String
        Select Case nInd
            Case MeasTypeIndex.mtiAngle : Return My.Resources.sAngle
            Case MeasTypeIndex.mtiBfArc : Return My.Resources.sBFArc
            Case MeasTypeIndex.mtiBfCircle : Return My.Resources.sBFCircle
            Case MeasTypeIndex.mtiBfLine : Return My.Resources.sBFLine
            Case MeasTypeIndex.mtiLine : Return My.Resources.sLine
            Case MeasTypeIndex.mtiPoint : Return My.Resources.sPoint
            Case MeasTypeIndex.mtiRegion : Return My.Resources.sRegion
            Case Else : Return ""
        End Select
    End Function

#End Region

#Region "utilities region"
    ''' <summary>
    ''' Changes im in place: two copies are convolved with opposite diagonal 2x2 kernels, each is
    ''' Xored with a constant and multiplied by 255, and both results are ANDed into im, so im keeps
    ''' only pixels set in both masks.
    ''' </summary>
    Private Sub Ensure4Connectivity(ByVal im As McImage)
        Dim ops As New McOperations
        Dim f As New McFilter
        Dim mate, not4nbh As McImage
        Dim kern As New McKernel

        With kern
            .SizeX = 2 : .SizeY = 2 : .OffsetX = 1 : .OffsetY = 1
            .Coefficients(, ) = New Double() {1, 2, 2, 1}
        End With
        not4nbh = im.Duplicate
        f.Convolve(, kern, not4nbh)
        With ops
            .Xor(vConstant:=85, vDest:=not4nbh)
            .Mult(vConstant:=255, vDest:=not4nbh)
        End With

        With kern
            ' The second kernel uses the other diagonal and a horizontal offset of 0 instead of 1.
            .OffsetX = 0
            .Coefficients(, ) = New Double() {2, 1, 1, 2}
        End With
        mate = im.Duplicate
        f.Convolve(, kern, mate)
        With ops
            .Xor(vConstant:=85, vDest:=mate)
            .Mult(vConstant:=255, vDest:=mate)
            .And(vSrc1:=not4nbh, vDest:=im)
            .And(vSrc1:=mate, vDest:=im)
        End With
    End Sub

#End Region


    Public Function GrowOrShrinkRegions(ByVal SizeIncrement As Integer, ByVal opt As McMMOptions, ByVal rgns As McRegions _
                , Optional ByVal iSelector As Object = -1, Optional ByVal bUseRestrictedGrow As Boolean = False _
                , Optional ByVal bExpandBounds As Boolean = True) As McRegions

        Dim b As LONGRECT
        rgns.GetBounds(b.left, b.top, b.right, b.bottom)


        ' Restricted growth applies only when there is more than one region.
        bUseRestrictedGrow = bUseRestrictedGrow And rgns.Count > 1
        Dim expandFactor As Integer = SizeIncrement
        ' Shrinking uses a one-pixel margin, since the regions cannot extend past their own
        ' bounds.
        If SizeIncrement < 0 Then expandFactor = 1

        ' For growth with bExpandBounds False, left and top are clamped at 0, for example left 3
        ' with increment 5 gives 0; right and bottom are never clamped.
        If bExpandBounds OrElse SizeIncrement <= 0 Then
            b.left -= expandFactor : b.top -= expandFactor
        Else
            b.left = Math.Max(0, b.left - expandFactor) : b.top = Math.Max(0, b.top - expandFactor)
        End If
        b.right += expandFactor : b.bottom += expandFactor
        ' Restricted growth adds one more pixel of margin on each side.
        If bUseRestrictedGrow Then
            expandFactor = 1
            b.left -= expandFactor : b.top -= expandFactor
            b.right += expandFactor : b.bottom += expandFactor

        End If
        ' The mask covers only features picked by the selection flag and iSelector, inside the
        ' enlarged rectangle b.
        Dim mask As McBitMask = CType(rgns.CreateFeatureMask(mcFeatureMaskFlags.mcFeatureMaskFlagSelected, iSelector, b), McBitMask)
        Dim i8 As McImage = mask.CreateMaskImage
        Dim pRgnsNew As McImage = Nothing
        ' For growth the mask is inverted, so the distance map below is computed over the area
        ' outside the regions.
        If SizeIncrement > 0 Then
            With CType(i8.Op, McOperations)
                .Not()
                ' The thinned and pruned copy of the inverted mask is added to the distance map
                ' before thresholding, which changes the values along that skeleton.
                If bUseRestrictedGrow Then
                    pRgnsNew = i8.Duplicate
                    With CType(pRgnsNew.Filter3D, McFilter3D)
                        ' With 8-connected segmentation, Ensure4Connectivity runs before thinning.
                        If opt.Segmentation.Is8Connected Then
                            Ensure4Connectivity(pRgnsNew)
                        End If
                        .Thin3D()
                        .Prune3D()
                    End With
                End If
            End With
        End If

        Dim rgns2 As McRegions
        With CType(i8.Filter3D, McFilter3D)
            i8 = .DistanceMap3D()
            Dim whMaxDist As Double
            ' The growth limit stays just below the map maximum; for example, increment 5 with
            ' RangeMax 3 gives 2.99999.
            whMaxDist = Math.Min(i8.RangeMax - 0.00001, Math.Abs(SizeIncrement))
            If Not pRgnsNew Is Nothing Then CType(i8.Op, McOperations).Add(pRgnsNew)
            rgns2 = CType(i8.RegionFeatures, McRegions)
            Dim thr As McThreshold = CType(rgns2.Threshold, McThreshold)
            thr.AutoFindPhase = mcFindPhase.mcFindPhaseActivePointDistance 'A3 SCIP-60
            thr.AutoFindPhase = mcFindPhase.mcFindPhaseActivePointDistance 'A3 SCIP-60
            With thr
                Dim dr As DOUBLERANGE
                ' Growth keeps distances from 0 to the limit; shrinking keeps only distances above
                ' |SizeIncrement|, for example -2 keeps values from 2.000001 up to RangeMax.
                If SizeIncrement > 0 Then
                    dr.start = 0
                    dr.end = whMaxDist
                Else
                    dr.start = Math.Abs(SizeIncrement) + 0.000001
                    dr.end = i8.RangeMax
                End If
                .IntensityRange(-1) = dr

                If Not pRgnsNew Is Nothing Then
                    ' When a skeleton was added, the no-invert option is cleared before the
                    ' threshold runs.
                    rgns2.OptionFlags(mcOptionFlags.mcOptionRegionNoInvert) = mcOptionFlags.mcOptionNone
                End If


                .Execute()
                If Not pRgnsNew Is Nothing Then

                    With CType(rgns2, McFeatures)
                        .Measures.Unselect()
                        Dim pMeas As McMeasure = Nothing
                        ' Keeps regions whose uncalibrated area is at least 3; if the measure is
                        ' missing, the error is ignored and filtering still runs.
                        Try
                            pMeas = .Measures.Item("mRgnAreaUncalib")
                            pMeas.Enabled = True
                            pMeas.RangeMin = 3
                            pMeas.RangeMax = 1.0E+307
                        Catch ex As Exception

                        End Try

                        .Measures.Filter(True)
                        .RemoveFeature()
                    End With

                End If
            End With
        End With
        ' The new regions use the coordinates of the cropped mask, so they are shifted by its
        ' top-left corner; a zero offset skips the move.
        If b.left <> 0 OrElse b.top <> 0 Then rgns2.Move(b.left, b.top)
        Return rgns2
    End Function
    Public Function SeparateRegions(ByVal method As McMMOptions.mcmmSeparationMethod, ByVal opt As McMMOptions, ByVal rgns As McRegions, Optional ByVal iSelector As Object = -1) As McRegions
        Dim SX As McRegions = Nothing
        Dim t3 As DOUBLERANGE

        ' Concave-boundary splitting works on a duplicate, so rgns is unchanged; the size limit is
        ' -1 when separation is unlimited.
        If method = McMMOptions.mcmmSeparationMethod.ConcaveBoundary Then
            SX = CType(rgns.Duplicate, McRegions)
            SX.SplitRegion(Nothing, iSelector, CType(1, mcRegionSplittingOptions), IIf(opt.AutoSeparationUnlimited, -1, opt.AutoSeparationMaxSize))
            Return SX
        End If

        Dim maskI As McBitMask = Nothing
        maskI = CType(rgns.CreateFeatureMask(mcFeatureMaskFlags.mcFeatureMaskFlagSelected, iSelector), McBitMask)

        Dim iSep, i8 As McImage
        i8 = maskI.CreateMaskImage

        Dim bUseGausWatershed As Boolean = True 'Temp for debugging
        If bUseGausWatershed Then
            With New McFilter3D
                ' Watershed segments use value 128, and the step count is half the maximum size,
                ' or -1 when unlimited.
                iSep = .Watershed3D(vSegValue:=128, vNumSteps:=IIf(opt.AutoSeparationUnlimited, -1, opt.AutoSeparationMaxSize / 2.0), vDest:=i8)
            End With
        Else
            iSep = CType(i8.Morpho, McMorpho).Watershed(mcNeighborMode.mcNeighbor8, IIf(opt.AutoSeparationUnlimited, -1, opt.AutoSeparationMaxSize / 2.0), mcImageCreateFlags.mcImageCreateMap)
        End If
        SX = CType(iSep.RegionFeatures, McRegions)
        With CType(SX.Threshold, McThreshold)
            .AutoFindPhase = mcFindPhase.mcFindPhaseActivePointDistance 'A3 SCIP-60
            .AutoFindPhase = mcFindPhase.mcFindPhaseActivePointDistance 'A3 SCIP-60
            ' The threshold range starts at the same 128 passed as the segment value, and reaches
            ' 255.
            t3.start = 128 : t3.end = 255
            .IntensityRange(-1) = t3
            .Execute()
        End With
        Return SX
    End Function
End Module
