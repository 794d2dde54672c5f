' Builds the catalogue of measurement descriptors offered for each sub-feature type, and maps
' sub-feature type bit flags to the measure-type indices used to enable or disable controls. It
' also provides helpers that clear temporary overlay features, test regions for holes and build
' incremental distance lines. InitMeasurementsList is the entry point for the catalogue: it checks
' the product tier, then calls AddAvailableMeasurements once per type, which asks
' GetListOfAvailableMeasurements for a fresh collection and merges it in, keyed by NameForDB. The
' module flag _bAnalysisLicensed is set there, and CreateIncrDistMeasurement returns early while
' it is False.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Addins.Measurements.MeasTypeColumns
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Tools
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Application.Interop

Partial Module modGlobals

#Region "New Methods for setting up the Insert Measurement Menu, Added in V5.2"

    ' Returns an arraylist of MeasDescriptors that are available for the given 
    ' Measurement type (MeasureType) 
    Private Function GetListOfAvailableMeasurements(ByVal MeasType As McMMSubFeature.mcmmsfTypes) As DescrCollection
        ' A new collection is built on every call and handed to the caller, which merges it into
        ' its own list.
        Dim MeasColl As DescrCollection = New DescrCollection

        Try
            ' Point, Line and Region delegate to helper routines, while Angle and BestFit add
            ' their descriptors directly. Any other value, including a combination of flags,
            ' matches no case, so an empty collection comes back.
            Select Case MeasType
                Case McMMSubFeature.mcmmsfTypes.mcmmsfPoint
                    AddMcPointManualMeasures(MeasColl)
                Case McMMSubFeature.mcmmsfTypes.mcmmsfLine
                    AddMcLineManualMeasures(MeasColl)
                Case McMMSubFeature.mcmmsfTypes.mcmmsfRegion
                    AddMcRegionManualMeasures(MeasColl)
                    ' This call passes GetType(Double) explicitly. Most calls here pass no type
                    ' argument and use whatever default AddCompleteMeas applies.
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfRegion, cln_mRgnPercentArea, _
                            cld_mRgnPercentArea, cla_mRgnPercentArea, CType(32769, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), _
                            "mRgnPercentParentArea", GetType(Double))
                Case McMMSubFeature.mcmmsfTypes.mcmmsfAngle
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAngle, cln_mAnAngle, cld_mAnAngle, cla_mAnAngle, _
                            CType(294913, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnAngle")
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAngle, cln_mAnCenterX, cld_mAnCenterX, cla_mAnCenterX, _
                            CType(32833, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnCenterX")
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAngle, cln_mAnCenterY, cld_mAnCenterY, cla_mAnCenterY, _
                            CType(32833, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnCenterY")
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAngle, cln_mAnRadius, cld_mAnRadius, cla_mAnRadius, _
                            CType(32801, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnRadius")
                Case McMMSubFeature.mcmmsfTypes.mcmmsfBestFit
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfBestFit, cln_mBfMin, cld_mBfMin, cla_mBfMin, _
                            CType(33025, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mBfMin")
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfBestFit, cln_mBfMax, cld_mBfMax, cla_mBfMax, _
                            CType(33025, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mBfMax")
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfBestFit, cln_mBfMean, cld_mBfMean, cla_mBfMean, _
                            CType(33025, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mBfMean")
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfBestFit, cln_mBfRMSE, cld_mBfRMSE, cla_mBfRMSE, _
                            CType(33025, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mBfRMSE")
                    ' MR#162394 - Adding Display of Classification Results
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAny, cln_mAnyClass, cld_mAnyClass, cla_mAnyClass, _
                            CType(32769, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnyClass")
                    ' These descriptors are tagged with the Any type but are reachable only
                    ' through the BestFit case. InitMeasurementsList therefore adds them during
                    ' its BestFit pass.
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAny, cln_mAnyClassName, cld_mAnyClassName, cla_mAnyClassName, _
                        CType(32769, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnyClassName", GetType(String))
                    ' MR#165072 - Adding Parent feature names to measurements.
                    AddCompleteMeas(MeasColl, McMMSubFeature.mcmmsfTypes.mcmmsfAny, cln_mAnyParentName, cld_mAnyParentName, cla_mAnyParentName, _
                        CType(32769, QuavoFen.IQL.Features.mcMeasurementCategoryFlags), "mAnyParentName", GetType(String))
            End Select

            Return MeasColl
        Catch exc As Exception
            ' On any exception the error is logged and Nothing is returned.
            ' AddAvailableMeasurements checks for Nothing and then adds nothing.
            g_pApp.Log.WriteException(exc, TraceEventType.Error, "Error in GetListOfAvailableMeasurements.")
            Return Nothing
        End Try
    End Function

    ' Adds available measurements to collection
    Private Sub AddAvailableMeasurements(ByVal MeasType As McMMSubFeature.mcmmsfTypes, ByRef MeasColl As DescrCollection)
        Dim ar As DescrCollection, MeasDescr As MeasDescriptor

        ' One fresh collection per type, merged entry by entry into the shared list.
        ar = GetListOfAvailableMeasurements(MeasType)
        If ar IsNot Nothing Then
            For Each MeasDescr In ar.Values
                ' Errors from Add, such as a NameForDB key already present, are ignored so the
                ' loop continues with the next descriptor.
                On Error Resume Next
                MeasColl.Add(MeasDescr.NameForDB, MeasDescr)
                Err.Clear()
            Next
        End If
        ' Restores normal error handling once the merge is done.
        On Error GoTo 0
    End Sub

    Friend Sub InitMeasurementsList(ByRef AllMeasurements As DescrCollection)
        ' Clearing first makes repeated calls rebuild the list from scratch. An unlicensed tier
        ' leaves the list empty.
        AllMeasurements.Clear()
        ' The flag is kept at module level because CreateIncrDistMeasurement checks it later.
        _bAnalysisLicensed = g_pApp.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.Analysis)
        If Not _bAnalysisLicensed Then Return

        ' The order of these passes sets the insertion order of the merged list. The Any-type
        ' descriptors arrive last, with BestFit.
        AddAvailableMeasurements(McMMSubFeature.mcmmsfTypes.mcmmsfPoint, AllMeasurements)
        AddAvailableMeasurements(McMMSubFeature.mcmmsfTypes.mcmmsfLine, AllMeasurements)
        AddAvailableMeasurements(McMMSubFeature.mcmmsfTypes.mcmmsfRegion, AllMeasurements)
        AddAvailableMeasurements(McMMSubFeature.mcmmsfTypes.mcmmsfAngle, AllMeasurements)
        AddAvailableMeasurements(McMMSubFeature.mcmmsfTypes.mcmmsfBestFit, AllMeasurements)
    End Sub

    ' Creates a list of available measurements for all cases
    Private Sub CreateEnumListOfAvailMeas(ByVal AllMeasurements As DescrCollection)
        Dim MeasDescr As MeasDescriptor, sStr As String = ""
        For Each MeasDescr In AllMeasurements.Values
            ' Substring(1) drops the first character of each NameForDB, so an empty name would
            ' throw. Each entry ends with CR LF, one name per line.
            sStr = sStr & MeasDescr.NameForDB.Substring(1) & Chr(13) & Chr(10)
        Next
        ' Replaces whatever is on the clipboard with the assembled list.
        My.Computer.Clipboard.SetText(sStr)
    End Sub

    '// Type index strings must match the group definitions given above
    Public Function GetsfTypeIndices(ByVal ContainerType As McMMSubFeature.mcmmsfTypes) As List(Of MeasTypeIndex)
        '// Retrieves the list of indices used for searching the measure 
        '// command map to enable or disable the various controls.
        Dim lRet As New List(Of MeasTypeIndex)
        ' The type may combine several flag bits, and each set bit contributes its indices.
        ' Example: Line|BestFit gives mtiLine, mtiBfArc and mtiBfLine from the Line test. The
        ' BestFit test then adds only mtiBfCircle, because the Contains checks keep each index
        ' unique.
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfPoint) <> 0 Then
            lRet.Add(MeasTypeIndex.mtiPoint)
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) <> 0 Then
            lRet.Add(MeasTypeIndex.mtiLine)
            lRet.Add(MeasTypeIndex.mtiBfArc)
            lRet.Add(MeasTypeIndex.mtiBfLine)
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfRegion) <> 0 Then
            lRet.Add(MeasTypeIndex.mtiRegion)
            lRet.Add(MeasTypeIndex.mtiBfCircle)
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfAngle) <> 0 Then
            lRet.Add(MeasTypeIndex.mtiAngle)
            If lRet.Contains(MeasTypeIndex.mtiBfArc) = False Then
                lRet.Add(MeasTypeIndex.mtiBfArc)
            End If
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfBestFit) <> 0 Then
            If lRet.Contains(MeasTypeIndex.mtiBfArc) = False Then
                lRet.Add(MeasTypeIndex.mtiBfArc)
            End If
            If lRet.Contains(MeasTypeIndex.mtiBfLine) = False Then
                lRet.Add(MeasTypeIndex.mtiBfLine)
            End If
            If lRet.Contains(MeasTypeIndex.mtiBfCircle) = False Then
                lRet.Add(MeasTypeIndex.mtiBfCircle)
            End If
        End If
        Return lRet
    End Function
    ''' <summary>
    ''' Returns a single index. Later tests overwrite earlier ones, so Angle beats Region, Region
    ''' beats Line, and Line beats Point. The best-fit combinations below then override all of
    ''' these. With no bits set the result stays mtiPoint.
    ''' </summary>
    Public Function GetsfTypeIndex(ByVal ContainerType As McMMSubFeature.mcmmsfTypes) As MeasTypeIndex
        '// Retrieves the list of indices used for searching the measure
        '// command map to enable or disable the various controls.
        '// This version goes for the higher-level BestFit methods first
        Dim iRet As MeasTypeIndex = MeasTypeIndex.mtiPoint
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfPoint) <> 0 Then
            iRet = MeasTypeIndex.mtiPoint
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) <> 0 Then
            iRet = MeasTypeIndex.mtiLine
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfRegion) <> 0 Then
            iRet = MeasTypeIndex.mtiRegion
        End If
        If (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfAngle) <> 0 Then
            iRet = MeasTypeIndex.mtiAngle
        End If
        ' The best-fit cases are tested from most to least specific. Example: Line|BestFit fails
        ' this first test because Angle is missing, then matches the next one, giving mtiBfLine.
        ' Region|BestFit gives mtiBfCircle. BestFit|Angle without Line matches none of the
        ' combinations and falls back to mtiBfLine.
        If ((ContainerType And (McMMSubFeature.mcmmsfTypes.mcmmsfBestFit Or McMMSubFeature.mcmmsfTypes.mcmmsfAngle Or McMMSubFeature.mcmmsfTypes.mcmmsfLine)) = (McMMSubFeature.mcmmsfTypes.mcmmsfBestFit Or McMMSubFeature.mcmmsfTypes.mcmmsfAngle Or McMMSubFeature.mcmmsfTypes.mcmmsfLine)) Then
            iRet = MeasTypeIndex.mtiBfArc

        ElseIf ((ContainerType And (McMMSubFeature.mcmmsfTypes.mcmmsfBestFit Or McMMSubFeature.mcmmsfTypes.mcmmsfLine)) = (McMMSubFeature.mcmmsfTypes.mcmmsfBestFit Or McMMSubFeature.mcmmsfTypes.mcmmsfLine)) Then
            iRet = MeasTypeIndex.mtiBfLine

        ElseIf ((ContainerType And (McMMSubFeature.mcmmsfTypes.mcmmsfRegion Or McMMSubFeature.mcmmsfTypes.mcmmsfBestFit)) = (McMMSubFeature.mcmmsfTypes.mcmmsfRegion Or McMMSubFeature.mcmmsfTypes.mcmmsfBestFit)) Then
            iRet = MeasTypeIndex.mtiBfCircle

        ElseIf (ContainerType And McMMSubFeature.mcmmsfTypes.mcmmsfBestFit) <> 0 Then      ' Fall back to a line
            iRet = MeasTypeIndex.mtiBfLine
        End If

        Return iRet
    End Function
#End Region

    Public Sub FillMeasurementsCollectionFromString(ByVal s As String, ByRef MeasColl As MeasCollection)
        Dim arr() As String, sf As MeasEntry
        ' Splits on commas with no trimming. Empty pieces, such as those from a trailing or
        ' doubled comma, have length 0 and are skipped. The Length test works as a Boolean under
        ' Option Strict Off.
        arr = s.Split(",")
        ' The collection ends up holding only what the string describes. Each non-empty piece is
        ' parsed by the MeasEntry constructor.
        MeasColl.Clear()
        For Each istr As String In arr
            If istr.Length Then
                sf = New MeasEntry(istr)
                MeasColl.Add(sf)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The operator is looked up only when the image carries a property of that name. It is then
    ''' destroyed together with its children. Any exception is swallowed, so a failed removal leaves
    ''' no trace.
    ''' </summary>
    Public Sub KillPrivateFeature(ByVal PropName As String, ByRef Im As McImage)
        If Im Is Nothing Then Exit Sub
        Try
            If Im.Properties.Exists(PropName) Then
                Dim pThing As Object
                pThing = g_pApp.GetOperator(PropName, Im)
                If pThing IsNot Nothing Then
                    g_pApp.McObject(pThing).KillObjectAndChildren()
                    pThing = Nothing
                End If
            End If
        Catch exc As Exception
        End Try
    End Sub

    ' Removes any private features on the Measurements overlay (the 
    ' clearing of the "Cross Lines", "Snap Marker", etc)
    Public Sub KillPrivateFeatures(ByVal Im As McImage)
        ' Removes the cross-lines and snap-marker operators first, then resets the image's
        ' measurement data if there is any.
        If Im Is Nothing Then Exit Sub
        KillPrivateFeature(sCrossLinesOverlay, Im)
        KillPrivateFeature(sSnapMarkerOverlay, Im)
        Dim MD As McMMData
        MD = GetMD(Im, False)
        If MD IsNot Nothing Then
            Dim bVal As Boolean
            ' SaveMeasToFile is switched off only for the duration of Reset and then put back to
            ' its previous value.
            bVal = MD.Options.SaveMeasToFile
            MD.Options.SaveMeasToFile = False
            MD.Reset()
            MD.Options.SaveMeasToFile = bVal
        End If
    End Sub

    ' For debug purposes
    Public Function g_ArrayOfFloatPointsToFPointAssignmentString(ByRef fptArray) As String
        ' fptArray is untyped and late-bound, so each element only needs X and Y members at run
        ' time.
        Dim k As Integer, sStr As String, sStr2 As String
        Dim UboundFP As Integer
        g_ArrayOfFloatPointsToFPointAssignmentString = ""
        ' UboundFP is the element count. For an array with UBound -1 it is 0, and the function
        ' returns an empty string without even the ReDim header.
        UboundFP = UBound(fptArray) + 1
        ' Example: three points produce "ReDim temp_fPts(0 to  2)" followed by three assignment
        ' lines. Str puts a leading space before non-negative numbers.
        sStr = "ReDim temp_fPts(0 to " & Str(UboundFP - 1) & ")" & vbCrLf
        If UboundFP Then
            With OMGlobal
                For k = 0 To UboundFP - 1
                    ' Adds a statement assigning the retrieved values to some array variable called "temp_fPts"
                    ' in the new macro
                    sStr2 = .McSprintf(.McCStr("\ttemp_fPts(%3d).x = %6g# : temp_fPts(%3d).y = %6g#\n"), k, fptArray(k).X, k, fptArray(k).Y)
                    sStr = sStr & sStr2
                Next
            End With
            g_ArrayOfFloatPointsToFPointAssignmentString = sStr
        End If
    End Function

    ' Returns True if the given region sub-feature has at least one hole
    Public Function HasHoles(ByVal sf As McMMSubFeature) As Boolean
        ' Non-region sub-features always return False. A region needs both a Holes collection and
        ' a per-feature hole count above zero.
        If sf.FeatureType <> McMMSubFeature.mcmmsfTypes.mcmmsfRegion Then Return False
        Dim pHoles As QuavoFen.IQL.Features.McRegions
        Dim pRegions As QuavoFen.IQL.Features.McRegions = sf.GetFeatures()
        pHoles = pRegions.Holes
        If pHoles IsNot Nothing Then
            ' The hole count is read late-bound through CObj and indexed by this sub-feature's
            ' FeatureIndex.
            Dim pNumHoles As QuavoFen.IQL.Features.McMeasure = CObj(pRegions).mRgnNumHoles
            If pNumHoles IsNot Nothing AndAlso pNumHoles.value(sf.FeatureIndex) > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ' Creates the incremental distance lines between a feature and its reference
    ' (the second feature, or else the largest hole of the region, or else the region itself)
    Public Sub CreateIncrDistMeasurement(ByVal FeatureType As McMeasurements.enumMMTools, ByVal Par1 As McMMSubFeature, ByVal Par2 As McMMSubFeature, ByVal incrOptions As IncrementalDistanceOptions, ByRef resLines As QuavoFen.IQL.Features.McLines)
        ' The reference is chosen in order: Par2 when given, else the largest hole of Par1's
        ' region, else a temporary copy of Par1's own region.
        Try
            If Not _bAnalysisLicensed Then Return
            Dim dStepSize As Double
            Dim pFeature As QuavoFen.IQL.Features.McFeatures
            Dim pRefFeatures As QuavoFen.IQL.Features.McRefFeatures
            Dim pIncrDist As QuavoFen.IQL.Features.McMeasRefBasic
            Dim pTempRegion As QuavoFen.IQL.Features.McRegions = Nothing
            ' pFeature is the single feature at Par1's index. Its Reference object receives the
            ' reference and later yields the distance lines.
            pFeature = Par1.GetFeatures().GetFeatures(Par1.FeatureIndex)
            pRefFeatures = CObj(pFeature).Reference
            If Par2 IsNot Nothing Then
                pRefFeatures.ReferenceFeature = Par2.GetFeatures().GetFeatures(Par2.FeatureIndex)
            Else
                ' -1 means no hole has been chosen. It survives if there are no holes or if every
                ' candidate hole has zero area.
                Dim lHoleIndex As Long = -1
                Dim pHoles As QuavoFen.IQL.Features.McRegions = Nothing
                ' Par1's features are assumed to be regions here. A failing conversion is caught
                ' by the outer handler.
                Dim pRegions As QuavoFen.IQL.Features.McRegions = Par1.GetFeatures()
                pHoles = pRegions.Holes
                If pHoles IsNot Nothing Then
                    Dim vHoleIndices As Object
                    Dim pHoleIndices As QuavoFen.IQL.Features.McMeasure = CObj(pRegions).mvRgnHoleIndices
                    vHoleIndices = pHoleIndices.value(Par1.FeatureIndex)
                    ' The hole indices come back either as an array or as a single value. For an
                    ' array, the strictly-greater comparison keeps the first of equal maxima.
                    ' Example: areas 5, 12, 12 select the first hole with area 12.
                    If IsArray(vHoleIndices) Then
                        ' Use the largest hole
                        Dim dMaxArea As Double = 0
                        Dim pHoleArea As QuavoFen.IQL.Features.McMeasure = CObj(pHoles).mRgnArea
                        For Each iHole As Integer In vHoleIndices
                            If pHoleArea.value(iHole) > dMaxArea Then
                                lHoleIndex = iHole
                                dMaxArea = pHoleArea.value(iHole)
                            End If
                        Next
                    Else
                        ' A scalar value is taken directly as the hole index.
                        lHoleIndex = vHoleIndices
                    End If
                End If
                If lHoleIndex >= 0 Then
                    pRefFeatures.ReferenceFeature = pHoles.GetFeatures(lHoleIndex)
                Else
                    ' A temporary region on the same image holds a copy of Par1's feature to serve
                    ' as its own reference. It is destroyed after the lines are read.
                    pTempRegion = g_pApp.CreateOperator("McRegions", Par1.Parent.ParentMD.Image, "")
                    pTempRegion.CopyFrom(Par1.GetFeatures().GetFeatures(Par1.FeatureIndex))
                    pRefFeatures.ReferenceFeature = pTempRegion
                End If
            End If
            pIncrDist = CObj(pRefFeatures).mlRefIncrDistAsLines
            pIncrDist.Angle = incrOptions.Angle
            dStepSize = incrOptions.StepSize
            ' A calibrated step is converted to pixels by dividing by PixelSizeX, with a floor of
            ' 1 pixel. Example: 0.5 with pixel size 0.2 gives 2.5 pixels, and 0.1 gives 0.5, which
            ' becomes 1. Without usable calibration the value is used unchanged.
            If incrOptions.CalibratedStepSize Then
                Dim pImage As McImage = Par1.Parent.ParentMD.Image
                If pImage IsNot Nothing AndAlso pImage.SpatialCalibration IsNot Nothing AndAlso pImage.SpatialCalibration.PixelSizeX > 0 Then
                    dStepSize /= pImage.SpatialCalibration.PixelSizeX
                    If dStepSize < 1 Then
                        dStepSize = 1
                    End If
                End If
            End If
            pIncrDist.StepSize = dStepSize
            pIncrDist.AutoAngle = incrOptions.AutoAngle
            pIncrDist.DistanceType = incrOptions.DistanceType
            ' The lines are read before pFeature is reset and before the temporary region is
            ' destroyed, because both of those steps discard state the calculation depends on.
            resLines = pIncrDist.value
            pFeature.Reset()
            If pTempRegion IsNot Nothing Then
                g_pApp.McObject(pTempRegion).KillObjectAndChildren()
                pTempRegion = Nothing
            End If
        Catch exc As Exception
            ' Errors here are shown to the user rather than only logged, and resLines keeps
            ' whatever value it had.
            g_pApp.ShowError("Error in procedure CreateIncrDistMeasurement of Module modGlobals", exc, "", 0, 0)
        End Try
    End Sub

End Module
