' Part of a measurement-data operator: it turns feature collections into manual measurements,
' fills DataTable columns from sub-features on demand, auto-adjusts snap features, builds one mask
' image from all measured features, and moves region measurements into an image's AOI. The flag
' m_IgnoreDataTableUpdate is shared across these routines; it is set to suppress data-table
' refreshes during batch changes and is always restored afterwards. Changes follow the order
' PushBackupMeasurements for undo, then the edit, then UpdateDataTable and SaveLastValidXML.
' FillDataColumn records filled columns with a "loaded" extended property so that later calls
' return early.
Imports System.ComponentModel
Imports System.Data

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Operations
Imports QuavoFen.Commands.Image.Common

Imports QuavoFen.IQL.Application.Interop

Partial Public Class McMMData
    Inherits McOperator

    Public Sub AddFeaturesAsManualMeasurements( _
            ByVal srcFeatures As McFeatures, Optional ByVal bCreateBackup As Boolean = True)
        ' With nothing to add, the table is still fully refreshed before returning, so callers get
        ' a consistent table either way.
        If srcFeatures Is Nothing OrElse srcFeatures.Count = 0 Then
            Debug.WriteLine("No Selected Features!", "AddFeaturesAsManualMeasurements")
            UpdateDataTable(enumSFDirtyFlags.sfdfAll)
            Exit Sub
        End If

        ' -1 marks "no type chosen". The bit tests run in order, so a collection with both point
        ' and line bits becomes a manual tag. A collection with none of the three bits leaves
        ' without any change.
        Dim MMSType As McMeasurements.enumMMSTypes = -1
        Dim MMType As McMeasurements.enumMMTypes

        If (srcFeatures.Type() And mcFeaturesType.mcPointType) <> 0 Then
            MMSType = McMeasurements.enumMMSTypes.mmtsManualTag
        ElseIf (srcFeatures.Type() And mcFeaturesType.mcLineType) <> 0 Then
            MMSType = McMeasurements.enumMMSTypes.mmtsLine

        ElseIf (srcFeatures.Type() And mcFeaturesType.mcRegionType) <> 0 Then
            MMSType = McMeasurements.enumMMSTypes.mmtsPolygon
        Else
            Exit Sub
        End If

        'Handle the special explicit masked data
        Dim ra As McRegionAccess = Nothing
        ' If masked-data access fails, the exception is swallowed and ra stays Nothing, which
        ' sends the features down the copy path below.
        Try
            ra = srcFeatures.AccessMaskedImageData()
        Catch ex As Exception
        End Try
        Dim bs As McBusyState = Nothing
        Dim bOldIgnoreDTUpdate As Boolean = m_IgnoreDataTableUpdate
        Try
            ' Without masked access tied to this operator's Image, the features are copied into a
            ' new container of the matching kind created for Image. srcFeatures then refers to
            ' that copy, not the caller's object.
            If ra Is Nothing OrElse ra.AccessedImage IsNot Image Then
                'close the previous RA
                ra = Nothing
                Select Case MMSType
                    Case McMeasurements.enumMMSTypes.mmtsPolygon
                        Dim reg As McRegions = g_pApp.CreateOperator("McRegions", Image)
                        reg.CopyFrom(srcFeatures)
                        srcFeatures = reg
                    Case McMeasurements.enumMMSTypes.mmtsLine
                        Dim lin As McLines = g_pApp.CreateOperator("McLines", Image)
                        lin.CopyFrom(srcFeatures)
                        srcFeatures = lin
                    Case McMeasurements.enumMMSTypes.mmtsManualTag
                        Dim pts As McPoints = g_pApp.CreateOperator("McPoints", Image)
                        pts.CopyFrom(srcFeatures)
                        srcFeatures = pts
                End Select
            End If
            ra = Nothing

            ' The backup is pushed before any change so an undo can return to the state before
            ' this add.
            If bCreateBackup Then
                PushBackupMeasurements(LocalString("Measurement created"), False)
            End If

            bs = g_pApp.SetBusyState(mcApplicationCursor.mcHourGlass)
            bs.SetProgressInfo(LocalString("Adding Measurements"), mcProgressAllowCancel.mcProgressAllowCancelButton, 0, 100)
            bs.BeginPhase()
            oMeasOverlay.Visible = False

            ' The flag was already saved at declaration so that the Catch can restore it. Updates
            ' are then suppressed while the measurement is built.
            bOldIgnoreDTUpdate = m_IgnoreDataTableUpdate
            m_IgnoreDataTableUpdate = True
            Dim sID As String
            ' Attaching the measurement overlay as master makes the features draw on it once
            ' AutoDisplay is on.
            srcFeatures.DisplayOverlays.Add(oMeasOverlay)
            srcFeatures.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
            srcFeatures.AutoDisplay = True

            SetDirtyParents()

            Dim mm As New McMMFeature(Me)
            mm.SetStartIndex(0, 0, 0, 0, 0, 0)
            Select Case MMSType
                Case McMeasurements.enumMMSTypes.mmtsManualTag
                    ' Create takes the points, lines or regions container by position. The other
                    ' two arguments are Nothing for the chosen type.
                    sID = mm.Create(MMSType, CType(srcFeatures, McPoints), Nothing, Nothing, 0, Me, True)
                Case McMeasurements.enumMMSTypes.mmtsLine
                    sID = mm.Create(MMSType, Nothing, CType(srcFeatures, McLines), Nothing, 0, Me, True)
                Case McMeasurements.enumMMSTypes.mmtsPolygon
                    'Add the holes to the graph overlays
                    Dim polyholes As McFeatures = Nothing


                    srcFeatures.SetFromMaskMethod = mcSetFromMaskMethod.mcSetFromMask_AddBlobsSeparately

                    ' SourceFlags serves as a size limit. Holes are attached only when both the
                    ' feature count and the hole count stay within it. For example, with a limit
                    ' of 50, 10 regions and 3 holes use the holes, while 60 regions leave
                    ' polyholes as Nothing.
                    Dim maxcount As Integer = srcFeatures.SourceFlags()
                    Try
                        Dim isLabel As Boolean = ((srcFeatures.Type() And mcFeaturesType.mcLabelType) <> 0)
                        Dim holecount As Long = 0
                        ' Holes is reached late-bound through CObj. Any failure here is swallowed
                        ' and leaves polyholes as Nothing.
                        If CObj(srcFeatures).Holes IsNot Nothing Then holecount = CObj(srcFeatures).Holes.Count
                        If srcFeatures.Count <= maxcount AndAlso holecount <= maxcount Then
                            polyholes = CObj(srcFeatures).Holes
                        ElseIf srcFeatures.OptionFlags(mcOptionFlags.mcOptionFlagsMaskContainsRLC) <> mcOptionFlags.mcOptionFlagsMaskContainsRLC Then
                            Dim ft As IMcBasicFeatures = srcFeatures
                        End If
                    Catch ex As Exception
                    End Try
                    ' Holes share the measurement overlay and are drawn in pen style.
                    If polyholes IsNot Nothing Then
                        polyholes.DisplayOverlays.Add(oMeasOverlay)
                        polyholes.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
                        polyholes.AutoDisplay = True
                        polyholes.DisplayedObjects().SetStyle( _
                        mcGraphObjStyle.mcAllGraphObjStyle, mcGraphObjStyle.mcGraphObjStylePen)
                    End If
                    sID = mm.Create(MMSType, Nothing, Nothing, CType(srcFeatures, McRegions), 0, Me, True)

                Case Else
                    ' The suppression flag is restored before leaving so that later updates still
                    ' run.
                    m_IgnoreDataTableUpdate = bOldIgnoreDTUpdate
                    Exit Sub
            End Select
            ' The measurement is added only when Create returned a non-empty ID.
            If Len(sID) > 0 Then
                Add(mm)
            End If

            ' Shown rows are marked dirty while updates are still suppressed. The flag is then
            ' restored so the next update applies them.
            SetDirtySf(enumSFDirtyFlags.sfdfShownRows)
            m_IgnoreDataTableUpdate = bOldIgnoreDTUpdate
            oMeasOverlay.Visible = True
            ' When bCreateBackup is False, the table refresh, data collection and XML save are all
            ' skipped here.
            If bCreateBackup Then

                UpdateDataTable(enumSFDirtyFlags.sfdfAll)

                gManualMeasurements.OnCollectData()

                SaveLastValidXML()
            End If
            bs.Dispose()
        Catch ex As Exception
            m_IgnoreDataTableUpdate = bOldIgnoreDTUpdate
            If bs IsNot Nothing Then
                ' The busy state is created before the overlay is hidden, so a non-Nothing bs
                ' means the overlay may be hidden and must be shown again.
                oMeasOverlay.Visible = True
                bs.Dispose()
            End If
            g_pApp.ShowError("Error in procedure AddFeaturesAsManualMeasurements of Class Module McMeasurements", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passing True starts a block: table updates are suppressed and an undo backup is pushed.
    ''' Passing False ends it with a refresh and a full table update. The flag is overwritten rather
    ''' than counted, so any call with False re-enables updates.
    ''' </summary>
    Sub BeginUpdateBlock(ByVal bDisableUpdate As Boolean)
        m_IgnoreDataTableUpdate = bDisableUpdate

        If Not bDisableUpdate Then

            Refresh()
            UpdateDataTable(enumSFDirtyFlags.sfdfAll)
        Else  'begin update block creates a backup as do most measurement methods before change, so when an undo is done to this state we can restore to this point
            PushBackupMeasurements(LocalString("Measurement created"), False)

        End If
    End Sub

    ''' <summary>
    ''' Gets the container of measurement basic-features for the specified
    ''' feature type. If not found, returns nothing.
    ''' </summary>
    Public ReadOnly Property FeatureContainers(ByVal ContType As McMeasurements.enumMMFeatures) As McFeatures
        Get
            ' Only the three container kinds are held. Any other enum value gives Nothing.
            Select Case ContType
                Case McMeasurements.enumMMFeatures.mmfPoints : Return m_mcPoints
                Case McMeasurements.enumMMFeatures.mmfLines : Return m_mcLines
                Case McMeasurements.enumMMFeatures.mmfRegions : Return m_mcRegions

                Case Else
                    Return Nothing
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns False when the column is absent, or when the user cancels because Exit Function
    ''' leaves the default False. Returns True otherwise. Row i is always filled from sub-feature i.
    ''' </summary>
    Public Function FillDataColumn(ByVal dt As DataTable, _
            ByVal colKey As String, _
            Optional ByVal bAcceptChanges As Boolean = True) As Boolean

        Dim i As Integer = 0

        If Not dt.Columns.Contains(colKey) Then Return False
        Dim dc As DataColumn = dt.Columns(colKey)
        Dim index As Integer = dc.Ordinal
        ' A column already marked "loaded" is not filled again.
        If dc.ExtendedProperties.ContainsKey("loaded") Then
            Return True
        End If

        Dim meas As New MeasEntry(colKey)
        Try
            dt.BeginLoadData()
            Dim dr As DataRow
            Dim sf As McMMSubFeature
            Dim oMeasBS As McBusyState = Nothing
            ' A progress meter appears only when an application object exists and the table has
            ' more than 100 rows.
            If Not g_pApp Is Nothing AndAlso dt.Rows.Count > 100 Then
                oMeasBS = g_pApp.SetBusyState(mcApplicationCursor.mcHourGlass, False)
                oMeasBS.SetProgressInfo(My.Resources.FillingDataColumn & " " & dc.Caption, CType(1, mcProgressAllowCancel))
                oMeasBS.ShowProgressMeter = True
            End If
            ' Progress is reported every iProgStep rows. For 250 rows, 2.5 becomes 2 through
            ' CInt's rounding; for 50 rows, Max forces 1.
            Dim iProgStep As Integer = CInt(Math.Max(1, dt.Rows.Count() / 100))
            Dim bContinue As Boolean
            If oMeasBS IsNot Nothing Then
                bContinue = oMeasBS.SetProgress(0)
            End If
            ' The name column is refreshed from sub-feature names on every call because it is
            ' never marked "loaded".
            If colKey = m_FeatureName Then
                If dc.ReadOnly Then dc.ReadOnly = False

                For Each dr In dt.Rows
                    dr.BeginEdit()
                    If i Mod iProgStep = 0 Then
                        If oMeasBS IsNot Nothing Then
                            ' A True return from SetProgress is treated as a cancel. The Finally
                            ' block still runs AcceptChanges and EndLoadData.
                            bContinue = oMeasBS.SetProgress(i / iProgStep)
                            If bContinue Then
                                QuavoFen.IQL.Application.Globals.MsgBox(LocalString("The process is canceled by user"))
                                oMeasBS.ShowProgressMeter = False
                                oMeasBS = Nothing
                                Exit Function
                            End If
                        End If
                    End If

                    sf = SubFeature(i)
                    If Not sf Is Nothing Then
                        dr(dc) = sf.Name
                    End If
                    i += 1
                Next
            Else
                Dim bRO As Boolean = dc.ReadOnly
                dc.ReadOnly = False
                ' In the single-blob case, one value array from the first sub-feature supplies the
                ' whole column, with element i going to row i. If the value is not an array, the
                ' rows stay untouched but the column is still marked loaded.
                If IsSingleBlob(colKey, True) Then

                    sf = Me(0)


                    Dim oVal As Object = sf.GetValueObject(meas)
                    If IsArray(oVal) Then
                        For Each dr In dt.Rows
                            dr.BeginEdit()

                            If i Mod iProgStep = 0 Then
                                If oMeasBS IsNot Nothing Then
                                    bContinue = oMeasBS.SetProgress(i / iProgStep)
                                    If bContinue Then
                                        QuavoFen.IQL.Application.Globals.MsgBox(LocalString("The process is canceled by user"))
                                        oMeasBS.ShowProgressMeter = False
                                        oMeasBS = Nothing
                                        ' ReadOnly is restored before leaving so the column keeps
                                        ' its original editability after a cancel.
                                        dc.ReadOnly = bRO
                                        Exit Function
                                    End If
                                End If
                            End If

                            Dim va As Double = oVal(i)

                            dr(index) = va

                            i += 1
                        Next
                    End If

                Else
                    For Each dr In dt.Rows
                        dr.BeginEdit()
                        If i Mod iProgStep = 0 Then
                            If oMeasBS IsNot Nothing Then
                                bContinue = oMeasBS.SetProgress(i / iProgStep)
                                If bContinue Then
                                    QuavoFen.IQL.Application.Globals.MsgBox(LocalString("The process is canceled by user"))
                                    oMeasBS.ShowProgressMeter = False
                                    oMeasBS = Nothing
                                    dc.ReadOnly = bRO
                                    Exit Function
                                End If
                            End If
                        End If
                        sf = SubFeature(i)
                        If Not sf Is Nothing Then
                            ' Each row gets its value from its own sub-feature through the
                            ' measurement entry built from colKey.
                            dr(dc) = sf(meas)
                        End If
                        i += 1
                    Next
                End If
                ' ReadOnly is restored, and the column is then marked loaded so the check above
                ' skips it next time.
                dc.ReadOnly = bRO

                If dc.ExtendedProperties.ContainsKey("loaded") Then
                    dc.ExtendedProperties("loaded") = True
                Else
                    dc.ExtendedProperties.Add("loaded", True)
                End If
            End If
            If oMeasBS IsNot Nothing Then oMeasBS.ShowProgressMeter = False
            oMeasBS = Nothing
        Finally
            ' With bAcceptChanges False, the rows keep their edit state for the caller to inspect.
            If bAcceptChanges Then dt.AcceptChanges()
            dt.EndLoadData()
        End Try
    End Function

    ''' <summary>
    ''' Every row's sub-feature is expected to exist; only snap features are re-adjusted. The result
    ''' is saved and the table rebuilt once, after the loop.
    ''' </summary>
    Public Sub AutoAdjustAllFeatures()
        For iMF As Integer = 0 To Rows() - 1
            Dim subF As McMMSubFeature = SubFeature(iMF)
            If subF.IsSnapFeature Then
                subF.AutoAdjust(True)
            End If
        Next
        SaveLastValidXML()

        UpdateDataTable(enumSFDirtyFlags.sfdfAll)
    End Sub


    Public Function CreateMask(Optional ByVal Flags As mcImageCreateFlags = 0) As McImage
        Dim MaskImageName As String = GenerateDerivedImageName(Image.DisplayName, "Mask")
        Dim maskimage As McImage = Nothing
        Dim bitmask As McBitMask = Nothing
        Dim mm As McMMFeature
        Dim iRows As Integer = Rows
        ' Step -1 walks the feature kinds from regions down to points. Whichever kind first yields
        ' a mask starts the image, and later masks are ORed into it.
        For ft As Integer = McMeasurements.enumMMFeatures.mmfRegions To McMeasurements.enumMMFeatures.mmfPoints Step -1
            Dim sf As McFeatures

            Dim al As New ArrayList
            ' Sub-features stored in the shared container for this kind are gathered by
            ' FeatureIndex into a single blob-selection mask.
            Dim sfID As McFeatures = FeatureContainers(ft)
            If Not sfID Is Nothing Then
                For Each mm In m_MeasData
                    sf = mm.GetFeatures(ft)
                    If sf IsNot Nothing AndAlso sf Is sfID Then
                        For Each sub1 As McMMSubFeature In mm.ListOfSubFeatures()
                            If sub1.GetFeatures() Is sf Then
                                al.Add(sub1.FeatureIndex)
                            End If
                        Next
                    End If
                Next
                bitmask = sfID.CreateFeatureMask(mcFeatureMaskFlags.mcFeatureMaskBlobSelection Or mcFeatureMaskFlags.mcFeatureMaskFlagsAllowInternalRe_sample, al.ToArray())
                Dim bmc As Integer = bitmask.BlobCount
                If maskimage Is Nothing Then
                    ' A points mask creates the image even when it has no blobs, so a points
                    ' container always yields an image.
                    If bmc <> 0 OrElse ft = McMeasurements.enumMMFeatures.mmfPoints Then
                        maskimage = bitmask.CreateMaskImage
                    End If
                Else
                    If bmc <> 0 Then
                        Dim ops As McOperations = CObj(maskimage).Op
                        ops.Or(bitmask.CreateMaskImage)
                    End If
                End If
            End If

            ' Measurements whose features live in their own container get a separate mask each,
            ' merged the same way.
            For Each mm In m_MeasData
                al = New ArrayList
                sf = mm.GetFeatures(ft)
                If sf IsNot Nothing AndAlso sf IsNot sfID Then
                    For Each sub1 As McMMSubFeature In mm.ListOfSubFeatures()
                        If sub1.GetFeatures() Is sf Then
                            al.Add(sub1.FeatureIndex())
                        End If
                    Next
                End If
                If al.Count() > 0 Then
                    bitmask = sf.CreateFeatureMask(mcFeatureMaskFlags.mcFeatureMaskBlobSelection Or mcFeatureMaskFlags.mcFeatureMaskFlagsAllowInternalRe_sample, al.ToArray())
                    Dim bmc As Integer = bitmask.BlobCount
                    If maskimage Is Nothing AndAlso _
                            (bmc <> 0 OrElse ft = McMeasurements.enumMMFeatures.mmfPoints) Then
                        maskimage = bitmask.CreateMaskImage
                    Else
                        ' This branch is reached with no image only when the mask has no blobs, so
                        ' the Or is skipped in that case.
                        If bitmask.BlobCount() <> 0 Then
                            Dim ops As McOperations = CObj(maskimage).Op
                            ops.Or(bitmask.CreateMaskImage)
                        End If
                    End If
                End If
            Next
        Next
        ' The image name comes from the source image's display name. Spatial calibration is copied
        ' so the mask measures in the same units. The image is shown unless the NoDisplay flag is
        ' set.
        maskimage.Name = MaskImageName
        maskimage.SpatialCalibration = Image.SpatialCalibration
        If (Flags And mcImageCreateFlags.mcImageCreateNoDisplay) = 0 Then
            maskimage.Visible = True
        End If
        Return maskimage
    End Function

    Public Function ConvertObjectsToROIs(Optional ByVal bCreateNewClass As Boolean = True, _
            Optional ByVal destImage As McImage = Nothing, _
            Optional ByVal dx As Integer = 0, Optional ByVal dy As Integer = 0) As McRegions
        ' With no sub-features, the AOI is left untouched and Nothing is returned.
        If SubFeatures.Count = 0 Then
            Return Nothing
        End If
        Dim nRegions As Integer
        Dim newRois As McRegions
        Dim oldAoi As McRegions = g_pApp.CreateOperator("McRegions", Nothing)
        Dim maxClass As Integer
        Dim aoi As McRegions = Nothing
        If destImage Is Nothing Then
            aoi = CObj(Image).Aoi
        Else
            aoi = CObj(destImage).Aoi
        End If
        ' The current AOI of the target image is copied first and returned at the end, so the
        ' caller can restore it.
        oldAoi.CopyFrom(aoi)
        newRois = g_pApp.CreateOperator("McRegions", Nothing)
        nRegions = 0
        maxClass = -1
        Dim sf As McMMSubFeature
        Dim pts() As SINGLEPOINT
        Dim k As Integer
        Dim pt As SINGLEPOINT
        For Each sf In SubFeatures
            If (sf.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfRegion) <> 0 Then
                pts = Nothing
                sf.GetFeatures().GetFeaturePoints(sf.FeatureIndex, pts)
                ' Every point of a region is shifted by the offset. For example, dx=5 and dy=-3
                ' move (10,20) to (15,17).
                If dx <> 0 OrElse dy <> 0 Then
                    For k = 0 To pts.GetUpperBound(0)
                        pt = pts(k)
                        pt.x = pt.x + dx
                        pt.y = pt.y + dy
                        pts(k) = pt
                    Next
                End If
                ' New regions are numbered 0, 1, 2… in sub-feature order, and only region-type
                ' sub-features are counted.
                newRois.SetFeaturePoints(nRegions, pts)
                If maxClass < sf.SfClass Then
                    maxClass = CInt(sf.SfClass)
                End If
                nRegions += 1
            End If
        Next
        If nRegions > 0 Then
            ' The active class moves past every class used by the regions. For example, classes 0
            ' to 2 with active class 1 give active class 3.
            If bCreateNewClass AndAlso Options.ActiveClass <= maxClass Then
                Options.ActiveClass = maxClass + 1
                Dim newClass = Options.Classes(Options.ActiveClass)
            End If
            ' The parent-name measurement is inserted first in the selection only if it is not
            ' already there.
            If Not Options.SelMeasurements.ContainsMeas("mAnyParentName") Then
                Options.SelMeasurements.Insert(0, New MeasEntry("mAnyParentName"))
            End If
        End If
        ' The AOI is replaced even when no regions were found, in which case it gets the empty
        ' newRois.
        aoi.CopyFrom(newRois)
        Return oldAoi
    End Function
End Class
