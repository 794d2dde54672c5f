' Manages the manual measurement collection: it deletes selected sub-features, sets their class,
' keeps undo backups, switches the active tool, sets up and styles the shared measurement overlay,
' shows or hides measurements, and adds features from point coordinates. DeleteSelected runs in
' passes: it first widens the selection across paired pitch sub-features, then collects the
' selection, deletes, and finally rebuilds the touched features. oMeasOverlay is assigned in
' luSetupDisplayOverlaysForManualMeasurements, and SetOverlayStyle and SetLineEndings read it and
' m_Options afterwards, so setup has to run first. m_IgnoreSelectionChange, s_CapturedBackupState
' and s_bDoingConvertToPoly are shared flags that change how selection, backup and overlay code
' behave.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Filters

Partial Public Class McMMData
    Inherits QuavoFen.IQL.Framework.McOperator

    ''' <summary>
    ''' Points collection that receives oMeasOverlay as a display overlay and as its master graph
    ''' overlay during overlay setup; WithEvents lets its events be handled in this class.
    ''' </summary>
    Private WithEvents m_mcPoints As McPoints

#Region "Populate Collection"
    ''' <summary>
    ''' Deletes every selected sub-feature. Non-blob features lose the whole feature, and blob
    ''' sub-features are removed one by one and their parents rebuilt. It finishes by marking data
    ''' and label text dirty and refreshing the data table.
    ''' </summary>
    Public Sub DeleteSelected()

        ' On a large single-blob image the user only gets a warning, and nothing is deleted.
        If IsLargeSingleBlob() Then

            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.DeletingSelectedFeaturesOnImagesWithLargeN,
                                                      My.Resources.DeleteSelected,
                                                      MessageBoxButtons.OK,
                                                      MessageBoxIcon.Exclamation)
            Exit Sub
        End If

#If DEBUG Then
#Else
        ' Release builds route errors to errHand, which restores the selection flag; debug builds
        ' let errors surface.
        On Error GoTo errHand
#End If

        ' Selection events are ignored while this method changes Selected flags itself. The saved
        ' value is put back on both the normal exit and the error exit.
        Dim oldIgnoreFlag As Boolean = m_IgnoreSelectionChange
        m_IgnoreSelectionChange = True

        Dim col As New Collection
        Dim mmf As McMMFeature
        Dim sf As McMMSubFeature
        Dim i As Integer
        Dim j As Integer
        Dim sKey As String
        Dim colFothersToKill As Collection
        Dim colKey As Object

        Dim nBF, nEF As Integer

        ' First pass, for pitch-with-line features only: a selected BF point also selects its
        ' matching EF point or PP line, and a selected EF point also selects its matching BF
        ' point. Deleting then removes both halves of the pair together.
        For i = Count - 1 To 0 Step -1

            mmf = Item(CInt(i))
            For j = 0 To mmf.SubFeatureCount(True, False) - 1

                sf = mmf.SubFeature(j, True)

                If sf.Selected Then
                    'check feature type first
                    If ((sf.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffBFPoint) <> 0 And
                       (mmf.FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine)) Then
                        With sf.Parent
                            nBF = .SubFeature(0, False).FeatureIndex
                            ' Index of the first EF sub-feature, taken as the second half of the
                            ' parent's sub-features. With 7 sub-features, CInt(3)+1 = 4. With 6
                            ' sub-features, CInt(2.5) rounds to even, giving 2, so the index is 3.
                            nEF = .SubFeature(CInt((.SubFeatureCount(False, False) - 1) / 2) + 1, False).FeatureIndex
                            Dim sfc As McMMSubFeature
                            For k As Integer = 0 To .SubFeatureCount(False, False) - 1
                                sfc = .SubFeature(k, False)
                                If (((sfc.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffEFPoint) <> 0 Or (sfc.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffPPLine) <> 0) And (sf.Parent Is sfc.Parent)) Then
                                    ' BF offset 0 pairs with EF offset 0, and BF offset d>0 pairs
                                    ' with EF offset d-1. Example: nBF=10, nEF=14 and a selected
                                    ' BF index 12 (offset 2) selects the EF or PP sub-feature at
                                    ' index 15.
                                    If sfc.FeatureIndex - nEF = IIf(sf.FeatureIndex - nBF = 0, 0, sf.FeatureIndex - nBF - 1) Then
                                        sfc.Selected = True
                                    End If
                                End If
                            Next
                        End With
                    End If
                    If ((sf.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffEFPoint) <> 0 And
                        (mmf.FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine)) Then
                        With sf.Parent
                            nBF = .SubFeature(0, False).FeatureIndex
                            nEF = .SubFeature(CInt((.SubFeatureCount(False, False) - 1) / 2) + 1, False).FeatureIndex
                            Dim sfc As McMMSubFeature
                            For k As Integer = 0 To .SubFeatureCount(False, False) - 1
                                sfc = .SubFeature(k, False)
                                If (sfc.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffBFPoint) <> 0 Then
                                    ' Reverse mapping: EF offset e selects the BF point at offset
                                    ' e+1. Example: nBF=10, nEF=14 and a selected EF index 15
                                    ' selects BF index 12.
                                    If sfc.FeatureIndex - nBF = sf.FeatureIndex - nEF + 1 Then
                                        sfc.Selected = True
                                    End If
                                End If
                            Next
                        End With
                    End If
                End If
            Next j
        Next i

        'Check if another sub-feature was selected as well
        'in which case delete it too
        'Example: select both segments, select only one and Del
        For i = Count - 1 To 0 Step -1

            ' Second pass collects every selected sub-feature, including the ones selected just
            ' above, before anything is deleted, so deletion never changes the lists being walked.
            mmf = Item(CInt(i))
            For j = 0 To mmf.AllSubFeatures.Count - 1

                sf = mmf.AllSubFeatures.Item(j)

                If sf.Selected Then
                    ' No key is given, so the collection is a plain ordered list.
                    col.Add(Item:=sf, Key:=Nothing)
                End If
            Next j
        Next i

        'then start deleting
        colFothersToKill = New Collection
        ' A sub-feature may already be orphaned here, because an earlier item removed its whole
        ' feature; such items jump to NotHere.
        For Each sf In col

            'avoid error if feature who-knows-where
            On Error GoTo NotHere

            If sf.Parent Is Nothing Then GoTo NotHere

            ' A sub-feature that is neither a BF point nor a PP line, in a non-blob or
            ' incremental-distance feature, removes the whole feature. Everything else (blob
            ' members, BF points, PP lines) removes only that sub-feature.
            If ((sf.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffBFPoint) = 0 AndAlso
            (sf.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffPPLine) = 0) AndAlso (Not sf.Parent.IsBlob() OrElse
                                                               sf.Parent.FeatureType = McMeasurements.enumMMTypes.mmttIncrementalDistance) Then 'if not a blob (or an incremental distance) kill the entire feature

                sKey = sf.Parent.Key
                ' The parent is gone, so its key is taken out of the rebuild list to keep the
                ' later loop from looking it up.
                Remove(sf.Parent.Key) 'just kill everything here
                'may have rows with "blobs" as members.
                If colFothersToKill.Count > 0 Then If colFothersToKill.Contains(sKey) Then colFothersToKill.Remove(sKey)

            Else
                If sf.Parent IsNot Nothing Then
                    sKey = sf.Parent.Key
                    'this should delete the feature if it
                    'is the last sub-feature in.
                    sf.Parent.DeleteSubFeature(sf)
                    'keep track of feature that need to be rebuilt after
                    'the delete. Do it at the end
                    'may have rows with "blobs" as members.
                    On Error Resume Next
                    ' Keyed by the parent's key, so each parent is queued for rebuild once; Resume
                    ' Next swallows a duplicate-key add.
                    If Not colFothersToKill.Contains(sKey) Then colFothersToKill.Add(Item:=sKey, Key:=sKey)
                End If
            End If
' Shared landing point for orphaned sub-features and for errors raised while deleting one item.
NotHere:
            ' GoTo -1 clears the active exception, so the On Error GoTo NotHere at the top of the
            ' next iteration takes effect again instead of being ignored inside a handler.
            On Error GoTo -1
            Err.Clear()
            On Error GoTo 0
        Next sf

        'no need to rebuild what we deleted in this case
        col.Clear()

        ' Rebuilds each feature that lost sub-features. A feature whose name comes back empty
        ' after Rebuild is removed from the collection.
        For Each colKey In colFothersToKill

            'rebuild the features and delete those left empty
            mmf = Item(colKey)
            mmf.Rebuild(False)
            If mmf.Name = "" Then
                Remove(colKey)
            End If
        Next colKey

        ' Label text is marked dirty as well, because deletion changes what labels show.
        SetDirtyMeas(enumSFDirtyFlags.sfdfData Or enumSFDirtyFlags.sfdfLabelText)
        UpdateDataTable(enumSFDirtyFlags.sfdfAll)
        m_IgnoreSelectionChange = oldIgnoreFlag
#If DEBUG Then
#Else
        On Error GoTo 0
#End If

        Exit Sub

' Error exit for release builds: restores the selection flag before reporting the error.
errHand:
        m_IgnoreSelectionChange = oldIgnoreFlag
        g_pApp.ShowError("Error in procedure DeleteSelected of Class Module McMeasurements", Err, "", 0, 0)
    End Sub

    ''' <summary>
    ''' Assigns NewClass to every selected sub-feature and marks each label dirty. A single
    ''' UpdateData event then carries the data, class, color and statistics flags, so listeners
    ''' refresh once.
    ''' </summary>
    Public Sub SetClassToSelectedObjects(ByVal NewClass As Integer)

        Dim at_SF As CollectionSf

        at_SF = SelectedSubFeatures()
        For Each sf As McMMSubFeature In at_SF
            sf.SfClass = NewClass
            sf.SetDirtySubFeature(enumSFDirtyFlags.sfdfLabelText)
        Next sf
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.AnyWindow, enumSFDirtyFlags.sfdfData Or enumSFDirtyFlags.sfdfClass Or enumSFDirtyFlags.sfdfColor Or enumSFDirtyFlags.sfdfStatistics)

    End Sub 'SetClassToSelectedObjects

    ''' <summary>
    ''' Ors the given dirty flags into every sub-feature yielded by SubFeatures.
    ''' </summary>
    Public Sub SetDirtyAllFeatures(ByVal fDirty As enumSFDirtyFlags)
        For Each sf As McMMSubFeature In SubFeatures
            sf.SetDirtySubFeature(fDirty)
        Next sf
    End Sub

    ''' <summary>
    ''' Undo backups are allowed only while the total sub-feature count stays within the
    ''' CountUndoLimit setting, which defaults to 1000. Example: 1000 sub-features pass, 1001 do
    ''' not.
    ''' </summary>
    Private Function CanBeBackedUp() As Boolean
        Dim nTotalAllowedSf As Integer = CType(g_pApp.Settings("Application", "McMeasurements").Get("CountUndoLimit", 1000), Integer)
        Return (TotalSfCount() <= nTotalAllowedSf)

    End Function

    ''' <summary>
    ''' Recounted on every read by summing AllSubFeatures over each feature in m_MeasData, so the
    ''' cost grows with the collection size.
    ''' </summary>
    Private ReadOnly Property TotalSfCount() As Integer
        Get
            Dim sfCount As Integer = 0
            For Each f As McMMFeature In m_MeasData
                sfCount += f.AllSubFeatures.Count
            Next
            Return sfCount
        End Get
    End Property

    ''' <summary>
    ''' Pushes an undo entry named BackupName onto the image's undo stack. Nothing is pushed without
    ''' an image, above the undo limit, or while a convert-to-poly is in progress.
    ''' </summary>
    Friend Sub PushBackupMeasurements(ByVal BackupName As String, Optional ByVal bCaptureCurrentBackupState As Boolean = False)
        If Image Is Nothing Then Exit Sub

        If CanBeBackedUp() Then
            If s_bDoingConvertToPoly Then Exit Sub

#If DEBUG Then

#Else
            ' Release builds skip any failing step silently, so a failed backup never interrupts
            ' the edit that asked for it.
            On Error Resume Next
#End If
            ' When no captured backup state exists yet, SaveLastValidXML runs before the push.
            If s_CapturedBackupState Is Nothing Then
                SaveLastValidXML()
            End If
            Image.UndoStack.Push(Me, s_nLastBackupOperationFlags, Type.Missing, Type.Missing, BackupName, s_CapturedBackupState)
            ' With bCaptureCurrentBackupState set, SaveLastValidXML runs again after the push.
            If bCaptureCurrentBackupState Then
                SaveLastValidXML()
            End If
#If DEBUG Then

#Else
            On Error GoTo 0
#End If
        End If
    End Sub 'PushBackupMeasurements

    ''' <summary>
    ''' Clears every measurement and the last count results, then refreshes the whole data table.
    ''' </summary>
    Public Sub DeleteAll()

        Me.Reset()
        ResetLastCountResults()
        Me.UpdateDataTable(enumSFDirtyFlags.sfdfAll)

    End Sub 'DeleteAll

#End Region

#Region "Methods that need to be implemented as PART of Single Instance of Obj"

    '***********************************************************
    '* Active tool
    '***********************************************************
    Public Property ActiveTool() As McMeasurements.enumMMTools
        Get
            ActiveTool = m_ActiveTool
        End Get
        Set(ByVal Value As McMeasurements.enumMMTools)
            ' Setting the same tool again does nothing: no overlay is shown and no event is fired.
            If m_ActiveTool = Value Then Exit Property

            '<Add from McMeasurements.ActiveTool>
            Me.ShowOverlay(True)

            ' With no measurements, asking for the selection tool gives no tool instead. The
            ' equality check above runs before this substitution.
            If Me.Count = 0 AndAlso Value = McMeasurements.enumMMTools.mmtSelectionTool Then Value = McMeasurements.enumMMTools.mmtNoTool

            m_ActiveTool = Value

            ' Clearing the tool also clears the overlay's selected tool by passing empty names.
            If Value = McMeasurements.enumMMTools.mmtNoTool Then
                Me.oMeasOverlay.SelectTool("", "", 0)
            End If

            SelectCurrentTool()

            ' Tells every window that the tool buttons need updating.
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.ToolButtons, Globals.eSource.AnyWindow, enumSFDirtyFlags.sfdfAll)

        End Set
    End Property

    ''' <summary>
    ''' Makes the regions' first display overlay the shared measurement overlay: it renames it,
    ''' stores it in oMeasOverlay, adds it to the lines and points collections, and makes it the
    ''' master overlay of all three. Styling is then applied from the options. A regions collection
    ''' with at least one display overlay is required.
    ''' </summary>
    Private Sub luSetupDisplayOverlaysForManualMeasurements()
        'Add overlay
        'if the overlays have not been setup then add one overlay
        'else keep using the same one
#If DEBUG Then

#Else
        On Error GoTo errHand
#End If
        Dim bNewOverlay As Boolean = False
        'here add or update overlay with this name
        '<Add from McMeasurements.luSetupDisplayOverlaysForManualMeasurements.Code
#If DEBUG Then

#Else
        On Error Resume Next
        On Error GoTo errHand
#End If
        ' bNewOverlay is true only when no overlay is named MeasurementsOverlay yet. That makes
        ' the show-and-select step below a first-time action.
        If (m_mcRegions.DisplayOverlays("MeasurementsOverlay") Is Nothing) Then
            bNewOverlay = True
        End If

        m_mcRegions.DisplayOverlays(0).Name = "MeasurementsOverlay"
        oMeasOverlay = m_mcRegions.DisplayOverlays(0)
        '<Set Overlay Template into Master Overlay>
        s_bDoingConvertToPoly = False

        '</Set Overlay Template into Master Overlay>

        m_mcLines.DisplayOverlays.Add(oMeasOverlay)
        m_mcPoints.DisplayOverlays.Add(oMeasOverlay)


        m_mcPoints.DisplayOverlays.MasterGraphOverlay = oMeasOverlay
        m_mcLines.DisplayOverlays.MasterGraphOverlay = oMeasOverlay

        m_mcRegions.DisplayOverlays.MasterGraphOverlay = oMeasOverlay

        '</Add from McMeasurements.luSetupDisplayOverlaysForManualMeasurements.Code

        oMeasOverlay.SnapToGrid = IIf(CType(m_Options, McMMOptions).SnapToPixelCenter, 1, 0)


        ' Apply selected options to all displayed objects
        Me.SetOverlayStyle()


        '<Add from McMeasurements.luSetupDisplayOverlaysForManualMeasurements.Code
        If bNewOverlay Then
            ' On first setup only, the overlay is shown and given the graph select tool.
            Me.ShowOverlay(True)
            oMeasOverlay.SelectTool("McGraphToolSelect", "", 0)
        End If

#If DEBUG Then
#Else
        On Error GoTo 0
#End If

        Exit Sub
errHand:
        ' In release builds the message asks the user to check the add-in startup flag.
        g_pApp.ShowError("Error in procedure luSetupDisplayOverlaysForManualMeasurements of Class Module McMeasurements." & vbCrLf & _
        "Check that Manual measurements AddIn has a startup flag (LoadBehavior=3)!!!", Err, "", 0, 0)
    End Sub

    ''' <summary>
    ''' Applies the options to oMeasOverlay: the point template shape, the selected-point enum
    ''' filter, dynamic-label, label-autosize and mouse-wheel option flags, and selected-label
    ''' handling. It then pushes the options to the displayed objects. oMeasOverlay must already be
    ''' assigned.
    ''' </summary>
    Friend Sub SetOverlayStyle()
        Dim goTemplate As McGraphObjPoint
        goTemplate = oMeasOverlay.Template("McGraphObjPoint", s_mcgotTemplatIDToUse, 0)
        With goTemplate
            ' The point shape comes from the active class's PointShape, mapped through
            ' PointShapeEnums.
            .Shape = PointShapeEnums(CType(m_Options, McMMOptions).Classes(CType(m_Options, McMMOptions).ActiveClass).PointShape)
        End With
        oMeasOverlay.SetEnumFilter(CType(3, mcGraphOverlayEnumWhat), "GraphPointSelected", 1)

        Dim dotNetOvr As IMcGraphOverlayEx = oMeasOverlay
        Dim bDynamicLabel As Boolean

        ' Each OptionFlags index is a bit mask. Assigning the same mask sets those bits, and
        ' assigning 0 clears them.
        If (CType(m_Options, McMMOptions)).DynamicLabels Then
            'otherwise dynamic label update factor can kick in
            dotNetOvr.OptionFlags(CType(896, mcGraphOverlayOptionFlags)) = CType(512, mcGraphOverlayOptionFlags)
            'and require that all drawing is finished
            dotNetOvr.OptionFlags(CType(1024, mcGraphOverlayOptionFlags)) = CType(1024, mcGraphOverlayOptionFlags)
        Else
            dotNetOvr.OptionFlags(CType(896, mcGraphOverlayOptionFlags)) = CType(0, mcGraphOverlayOptionFlags)
        End If

        If (CType(m_Options, McMMOptions)).AutosizeLabels Then
            dotNetOvr.OptionFlags(CType(196608, mcGraphOverlayOptionFlags)) = CType(196608, mcGraphOverlayOptionFlags)
        Else
            dotNetOvr.OptionFlags(CType(196608, mcGraphOverlayOptionFlags)) = CType(0, mcGraphOverlayOptionFlags)
        End If

        If (CType(m_Options, McMMOptions)).AllowMousewheelScaling Then
            dotNetOvr.OptionFlags(CType(786432, mcGraphOverlayOptionFlags)) = CType(786432, mcGraphOverlayOptionFlags)
        Else
            dotNetOvr.OptionFlags(CType(786432, mcGraphOverlayOptionFlags)) = CType(0, mcGraphOverlayOptionFlags)
        End If

        If (CType(m_Options, McMMOptions)).ShowOnlySelectedLabels Then
            dotNetOvr.SelectedLabelHandling(CType(3, mcGraphOverlaySelectedLabelHandling)) = CType(2, mcGraphOverlaySelectedLabelHandling)
        Else
            dotNetOvr.SelectedLabelHandling(CType(3, mcGraphOverlaySelectedLabelHandling)) = CType(0, mcGraphOverlaySelectedLabelHandling)
        End If

        Dim dimensionFlag As mcGraphOverlaySelectedLabelHandling = CType(0, mcGraphOverlaySelectedLabelHandling)
        Dim nRepeated As McMMOptions.mcmmSelectedLabelAppearance
        ' The mcmmslaPilCol bit is masked off first, so the expand size matches whether or not
        ' that bit is set. Example: Expand20 Or PilCol gives nRepeated = Expand20.
        nRepeated = (CType(m_Options, McMMOptions)).SelectedLabelAppearance And (Not McMMOptions.mcmmSelectedLabelAppearance.mcmmslaPilCol)
        If nRepeated = McMMOptions.mcmmSelectedLabelAppearance.mcmmslaExpand10 Then
            dimensionFlag = CType(8192, mcGraphOverlaySelectedLabelHandling)
        ElseIf nRepeated = McMMOptions.mcmmSelectedLabelAppearance.mcmmslaExpand20 Then
            dimensionFlag = CType(12288, mcGraphOverlaySelectedLabelHandling)
        ElseIf nRepeated = McMMOptions.mcmmSelectedLabelAppearance.mcmmslaExpand30 Then
            dimensionFlag = CType(16384, mcGraphOverlaySelectedLabelHandling)
        End If

        ' Unlike the expand check, this compares the full value, PilCol bit included, against
        ' None.
        If CType(m_Options, McMMOptions).SelectedLabelAppearance = McMMOptions.mcmmSelectedLabelAppearance.mcmmslaNone Then
            bDynamicLabel = False
        Else
            bDynamicLabel = True
        End If
        If bDynamicLabel Then
            dimensionFlag = dimensionFlag Or CType(528, mcGraphOverlaySelectedLabelHandling)
        End If
        If (CType(m_Options, McMMOptions).SelectedLabelAppearance And McMMOptions.mcmmSelectedLabelAppearance.mcmmslaAddBorder) <> 0 Then
            dimensionFlag = dimensionFlag Or CType(128, mcGraphOverlaySelectedLabelHandling)
        End If
        'Attach these to Selected label only
        dotNetOvr.SelectedLabelHandling(CType(29328, mcGraphOverlaySelectedLabelHandling)) = dimensionFlag

        ' Styles from the new options are propagated to objects already on display.
        Me.ApplyOptionsToDisplayedObjects()
    End Sub 'SetOverlayStyle

#End Region

#Region "Redefine the features within the collection (called from McMMData_mcImPost_AfterExecute)"
    ''' <summary>
    ''' Changes Show on each sub-feature according to Flag and iClass, records whether anything may
    ''' be hidden, and refreshes the data table.
    ''' </summary>
    Public Sub ShowMeasurements(ByVal Flag As McMeasurements.enumShowMeasFlags, Optional ByVal iClass As Integer = -1)
        Dim k As Integer
        Dim sf As McMMSubFeature
        For Each mmf As McMMFeature In Me
            For k = 0 To mmf.SubFeatureCount(True, False) - 1
                sf = mmf.SubFeature(k, True)
                If sf IsNot Nothing Then
                    With sf
                        Select Case Flag
                            Case McMeasurements.enumShowMeasFlags.smfShowAll
                                ' Show all can be on a specific class or on all classes
                                If iClass < 0 Then
                                    ' Show all classes
                                    .Show = True
                                Else
                                    ' Show only a given class
                                    .Show = iClass = .SfClass
                                End If
                            Case McMeasurements.enumShowMeasFlags.smfShowSel
                                ' ShowSel keeps visible only sub-features that are both selected
                                ' and already shown. Hidden selected ones stay hidden.
                                .Show = (.Selected And .Show)
                            Case McMeasurements.enumShowMeasFlags.smfHideSel
                                .Show = (Not .Selected And .Show)
                        End Select
                    End With
                End If
            Next k
        Next mmf

        ' The hidden flag is set when a show-selected or hide-selected request runs with a
        ' non-empty selection, or when ShowAll is limited to one class. Example: ShowAll with
        ' iClass=2 sets it. An unlimited ShowAll clears it.
        Me.m_HasHiddenFeatures = False
        If ((Flag <> McMeasurements.enumShowMeasFlags.smfShowAll AndAlso _
            Me.SelectedSubFeatures().Count > 0) _
            OrElse (Flag = McMeasurements.enumShowMeasFlags.smfShowAll AndAlso iClass >= 0)) Then
            Me.m_HasHiddenFeatures = True
        End If

        Me.UpdateDataTable(enumSFDirtyFlags.sfdfAll)
    End Sub 'ShowMeasurements
#End Region

    ''' <summary>
    ''' Same as AddFromPoints; it adds nothing of its own.
    ''' </summary>
    Public Function Add(ByVal emmtMeasType As McMeasurements.enumMMSTypes, ByVal Coords As Object) As McMMFeature

        Return AddFromPoints(emmtMeasType, Coords)

    End Function

    ''' <summary>
    ''' Creates one feature from the coordinates and refreshes the table. When
    ''' m_IgnoreDataTableUpdate is false, it also pushes an undo entry before creating and saves the
    ''' XML state afterwards, so the undo snapshot holds the state before the add.
    ''' </summary>
    Public Function AddFromPoints(ByVal emmtMeasType As McMeasurements.enumMMSTypes, ByVal Coords As Object) As McMMFeature
        AddFromPoints = Nothing

        Try
            If Not m_IgnoreDataTableUpdate Then PushBackupMeasurements(LocalString("Measurement created"), False)

            'default coming from Add function
            AddFromPoints = AddFeatureFromPoints(emmtMeasType, Coords, -1)

            Me.UpdateDataTable(enumSFDirtyFlags.sfdfAll)

            If Not m_IgnoreDataTableUpdate Then SaveLastValidXML()
        Catch ex As Exception
            ' Rethrow keeps the original exception and stack. The return value stays Nothing only
            ' if creation itself failed.
            Throw
        End Try

    End Function 'AddFromPoints

#Region "Public Property Let Line Ends"
    ''' <summary>
    ''' Sets the template's line endings from LineEndsStyle. Tick-mark styles and the default case
    ''' assign one end selector. Arrow styles assign selectors 1 and 2 separately, so single and
    ''' double arrows can differ per end.
    ''' </summary>
    Friend Sub SetLineEndings(ByVal mgoTemplate As McGraphObj)
        '<Add from McMeasurements.Property_Set_LineEndings>

        Select Case CType(m_Options, McMMOptions).LineEndsStyle
            Case McMMOptions.mcmmlesTypes.mcmmlesSmallTickMarks
                mgoTemplate.LineEnding(CType(3, mcGraphObjWhichEnd)) = CType(6, mcGraphObjLineEnding)
            Case McMMOptions.mcmmlesTypes.mcmmlesLargeTickMarks
                mgoTemplate.LineEnding(CType(3, mcGraphObjWhichEnd)) = CType(7, mcGraphObjLineEnding)
            Case McMMOptions.mcmmlesTypes.mcmmlesSmallArrow
                mgoTemplate.LineEnding(CType(1, mcGraphObjWhichEnd)) = CType(0, mcGraphObjLineEnding)
                mgoTemplate.LineEnding(CType(2, mcGraphObjWhichEnd)) = CType(1, mcGraphObjLineEnding)
            Case McMMOptions.mcmmlesTypes.mcmmlesLargeArrow
                mgoTemplate.LineEnding(CType(1, mcGraphObjWhichEnd)) = CType(3, mcGraphObjLineEnding)
                mgoTemplate.LineEnding(CType(2, mcGraphObjWhichEnd)) = CType(2, mcGraphObjLineEnding)
            Case McMMOptions.mcmmlesTypes.mcmmlesSmallArrows
                mgoTemplate.LineEnding(CType(1, mcGraphObjWhichEnd)) = CType(1, mcGraphObjLineEnding)
                mgoTemplate.LineEnding(CType(2, mcGraphObjWhichEnd)) = CType(1, mcGraphObjLineEnding)
            Case McMMOptions.mcmmlesTypes.mcmmlesLargeArrows
                mgoTemplate.LineEnding(CType(1, mcGraphObjWhichEnd)) = CType(2, mcGraphObjLineEnding)
                mgoTemplate.LineEnding(CType(2, mcGraphObjWhichEnd)) = CType(2, mcGraphObjLineEnding)
            Case McMMOptions.mcmmlesTypes.mcmmlesHugeTickMarks
                ' Huge tick marks use the scaled cross-bar ending instead of a fixed enum value.
                mgoTemplate.LineEnding(CType(3, mcGraphObjWhichEnd)) = QuavoFen.Commands.Overlays.CrossBars.GetScaledCrossBarEnding()
            Case Else
                ' Any unlisted style resets that end selector to ending 0.
                mgoTemplate.LineEnding(CType(3, mcGraphObjWhichEnd)) = CType(0, mcGraphObjLineEnding)

        End Select
        '</Add from McMeasurements.Property_Set_LineEndings>
    End Sub

#End Region


End Class
