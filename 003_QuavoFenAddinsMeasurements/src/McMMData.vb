' Attaches a measurement operator to an image. It keeps a list of measurement features and three
' feature containers (points, lines, regions), which are created when the operator connects or
' changes parent. Lists of shown and selected sub-features are cached and rebuilt on demand: bits
' in m_DirtyFlags are set by SetDirtySf and SetDirtyMeas, and the next read of Rows, SubFeatures
' or SelectedSubFeatures rebuilds the list and clears its bit. Connect must run first, because
' Reset and Refresh dereference the containers and overlay it sets up. Disconnect resets
' everything and releases the collections.
Imports System.Drawing
Imports System.Data
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Framework
<OperatorOfMcImage("MeasurementsData", 16996, "Operators")> _
<ComClass("C5DF022E-1297-4f6a-A04C-53CE75FE5320", "C2D78B4F-99A9-427b-9861-38F269265871")> _
Partial Public Class McMMData
    Inherits McOperator
    Implements IEnumerable, QuavoFen.IQL.Engine.IMcUndoable, IDataAdapter

    ''' <summary>
    ''' Measurement features in insertion order; enumeration, Count, Item and both sub-feature
    ''' caches read from here. Disconnect sets it to Nothing, after which Count, Reset and
    ''' enumeration fail.
    ''' </summary>
    Private m_MeasData As New CollectionFeatures
    Private m_Modified As Boolean
    Private m_LastValidXML As String

#Region "Mouse Events"
    Private m_bStartDragging As Boolean

#End Region
    Private s_mcgotTemplatIDToUse As QuavoFen.IQL.Display.Overlays.mcGraphOverlayTemplates
    Private m_ArchiveFailed As Boolean
    Private m_TransactionClosed As Boolean
    Private m_RestartTool As Boolean
    ''' <summary>
    ''' Set back to 0 by Reset.
    ''' </summary>
    Private m_fIndex As Long = 0


#Region "Declarations"
    Private s_strGraphToolName As String = ""
    Private s_strGraphObjectName As String = ""
    Private s_bSquareEllipse As Boolean
    Private s_bClosedPoly As Boolean

    Private m_ActiveTool As McMeasurements.enumMMTypes
    Private s_fptAboutToMovePosition As SINGLEPOINT
    Private WithEvents oMeasOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
    Private s_bDoingConvertToPoly As Boolean
    ''' <summary>
    ''' Cleared together with s_nLastBackupOperationFlags on Disconnect.
    ''' </summary>
    Private s_CapturedBackupState As Object
    Private s_nLastBackupOperationFlags As Integer
#End Region
    Private WithEvents oSplitOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
#Region "Split"
    ''' <summary>
    ''' Reset and released on Disconnect when present.
    ''' </summary>
    Private m_mcSplitLines As QuavoFen.IQL.Features.McLines = Nothing
#End Region


    Private WithEvents m_mcLines As QuavoFen.IQL.Features.McLines = Nothing
    Private WithEvents m_mcRegions As QuavoFen.IQL.Features.McRegions = Nothing

    Private WithEvents m_resultsPoints As QuavoFen.IQL.Features.McPoints = Nothing
    ''' <summary>
    ''' Returns the container made in CreateFeatureContainers, so it is Nothing before Connect and
    ''' after Disconnect; the same holds for LineFeatures and RegionFeatures.
    ''' </summary>
    Friend ReadOnly Property PointFeatures() As QuavoFen.IQL.Features.McPoints
        Get
            Return m_mcPoints
        End Get
    End Property

    Friend ReadOnly Property LineFeatures() As QuavoFen.IQL.Features.McLines
        Get
            Return m_mcLines
        End Get
    End Property

    Friend ReadOnly Property RegionFeatures() As QuavoFen.IQL.Features.McRegions
        Get

            Return m_mcRegions
        End Get

    End Property
    Friend mainDisplayObjectsColl As New Dictionary(Of McFeatures, McDisplayedObjects)
    Private m_OptionsFlag As McMMFeature.eFeatureGroupFlags
    Private m_HasHiddenFeatures As Boolean
    Private WithEvents m_OptionsLoc As McMMOptions
    Friend Property FeaturesOptionFlags() As McMMFeature.eFeatureGroupFlags
        Get
            Return m_OptionsFlag
        End Get
        Set(ByVal value As McMMFeature.eFeatureGroupFlags)
            m_OptionsFlag = value
        End Set
    End Property

    Public SingleVarClassification As New SingleVariableClassificationOptions
    Public LearningClassification As New LearningClassificationRecipe(Me)


    Private m_bCheckSpatialCalibration As Boolean = True
    Private m_bCheckIntensityCalibration As Boolean = True

    Private m_ShownRows As Integer
    Private m_TotalRows As Integer
    ''' <summary>
    ''' Starts with every bit set, so the first read of Rows, SubFeatures or SelectedSubFeatures
    ''' builds its cache.
    ''' </summary>
    Private m_DirtyFlags As enumSFDirtyFlags = enumSFDirtyFlags.sfdfAll
    ''' <summary>
    ''' Cache filled by CreateListOfSubFeatures; SetDirtySf replaces it with a new empty collection
    ''' rather than clearing it.
    ''' </summary>
    Private m_ShownSubFeatures As New CollectionSf
    Friend m_SelectedSubFeatures As New CollectionSf
    Public Sub ResetLastCountResults()
        LastCountTotal = 0
        LastCountInRange = 0
    End Sub

    ''' <summary>
    ''' Checks only the shown-sub-feature cache as it stands, without rebuilding it first, so right
    ''' after SetDirtySf empties the cache every name reports unique.
    ''' </summary>
    Friend Function IsSfNameUnique(ByVal NewName As String) As Boolean
        Return Not m_ShownSubFeatures.ContainsKey(NewName)
    End Function

    ''' <summary>
    ''' Clears only the given bits. For example, with bits A and B dirty, ResetDirtySf(B) leaves A
    ''' dirty.
    ''' </summary>
    Friend Sub ResetDirtySf(ByVal DirtyFlags As enumSFDirtyFlags)
        m_DirtyFlags = m_DirtyFlags And Not DirtyFlags
    End Sub

    ''' <summary>
    ''' ORs the bits in. When the shown-rows bit is included, a new collection is assigned, so a
    ''' collection returned earlier by SubFeatures keeps its old contents and is not emptied.
    ''' </summary>
    Friend Sub SetDirtySf(Optional ByVal DirtyFlags As enumSFDirtyFlags = enumSFDirtyFlags.sfdfAll)
        m_DirtyFlags = m_DirtyFlags Or DirtyFlags
        If (DirtyFlags And enumSFDirtyFlags.sfdfShownRows) <> 0 AndAlso m_ShownSubFeatures.Count > 0 Then
            m_ShownSubFeatures = New CollectionSf
        End If
    End Sub

    ''' <summary>
    ''' True when at least one of the given bits is set.
    ''' </summary>
    Friend Function IsDirty(ByVal DirtyFlags As enumSFDirtyFlags) As Boolean
        Return (m_DirtyFlags And DirtyFlags) <> 0
    End Function

    ''' <summary>
    ''' Returns the same collection instance every time. When the selection bit is dirty, it is
    ''' cleared in place, refilled with the selected local sub-features of each measurement, and
    ''' sorted by SelectionTimeComparer, so callers holding it see the rebuilt contents.
    ''' </summary>
    Public Function SelectedSubFeatures() As CollectionSf
        Dim comparer As SelectionTimeComparer
        Dim mmF As McMMFeature
        Dim sf As McMMSubFeature
        Dim sfList As CollectionSf
        If (m_DirtyFlags And enumSFDirtyFlags.sfdfSelectedSubFeatures) <> 0 Then
            m_SelectedSubFeatures.Clear()
            For Each mmF In m_MeasData
                sfList = mmF.CreateListOfLocalSubFeatures(True, False)
                For Each sf In sfList
                    If sf.Selected Then
                        m_SelectedSubFeatures.Add(sf)
                    End If
                Next
            Next
            comparer = New SelectionTimeComparer
            m_SelectedSubFeatures.Sort(comparer)
            m_DirtyFlags = m_DirtyFlags And Not enumSFDirtyFlags.sfdfSelectedSubFeatures
        End If
        Return m_SelectedSubFeatures
    End Function

    ''' <summary>
    ''' Finds the sub-feature of the parent class whose shape contains the center of sf's bounding
    ''' box. Sub-features whose class is not above the parent class value get Nothing.
    ''' </summary>
    Public Function FindParentSubFeature(ByVal sf As McMMSubFeature) As McMMSubFeature
        Dim sfBottom As Single
        Dim center As PointF
        Dim parentSf As McMMSubFeature
        Dim sfRect As RectangleF
        Dim sfLeft As Single
        ' Parent class value taken from the shared options and compared with SfClass.
        Dim parentClass As Integer = CInt(Options.Classes.GetParentClassValue())
        If sf.SfClass <= parentClass Then
            Return Nothing
        End If
        Dim bestClass As Integer
        Dim candRect As RectangleF
        Dim sfRight, sfTop As Single
        sf.GetBoundingBox(sfLeft, sfTop, sfRight, sfBottom)
        sfRect = New RectangleF(sfLeft, sfTop, sfRight - sfLeft, sfBottom - sfTop)
        ' Center of the box. For example, a box from (10,20) to (30,60) gives (20,40).
        center = New PointF((sfRect.Left + sfRect.Right) / 2.0F, (sfRect.Top + sfRect.Bottom) / 2.0F)
        parentSf = Nothing
        bestClass = -1
        For Each cand As McMMSubFeature In SubFeatures
            ' Masking with -1 keeps every bit, so this only excludes a FeatureType of zero. All
            ' candidates share the parent class.
            If cand.SfClass = parentClass AndAlso cand.SfClass < sf.SfClass AndAlso (cand.FeatureType And CType(-1, McMMSubFeature.mcmmsfTypes)) <> 0 Then
                cand.GetBoundingBox(sfLeft, sfTop, sfRight, sfBottom)
                candRect = New RectangleF(sfLeft, sfTop, sfRight - sfLeft, sfBottom - sfTop)
                ' The cheap rectangle test runs before HitTest. Because every candidate has the
                ' same class, once bestClass equals parentClass no later candidate passes
                ' bestClass < cand.SfClass. So with parentClass 1, the first class-1 sub-feature
                ' in SubFeatures order that contains the center wins.
                If candRect.Contains(center) AndAlso bestClass < cand.SfClass AndAlso cand.HitTest(center, 0.0F) Then
                    bestClass = CInt(cand.SfClass)
                    parentSf = cand
                End If
            End If
        Next
        Return parentSf
    End Function

    Public ReadOnly Property Image() As McImage
        Get
            Return Me.GetParent(Of McImage)()
        End Get
    End Property

    ''' <summary>
    ''' Enumerates the measurement features, not their sub-features.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim en As IEnumerator = m_MeasData.GetEnumerator()
        Return en
    End Function

    ''' <summary>
    ''' UBound gives the highest index, not a count. With the nine titles set in Connect, this
    ''' returns 8.
    ''' </summary>
    Friend Function GetStatsRows() As Integer
        Dim nRows As Integer = UBound(StatTitles, 1)
        Return nRows
    End Function

    Public Sub New()
    End Sub

    ''' <summary>
    ''' When there is no parent image, shows a message and returns without creating containers, so
    ''' later calls that use them would fail.
    ''' </summary>
    Private Sub McMeasurementsOp_Connect() Handles MyBase.Connect
        If Image Is Nothing Then
            MsgBox("McMMData Operator doesn't have parent image!!!")
            Return
        End If
        CreateFeatureContainers()
        StatTitles = New Object() {modGlobals.LocalString("Mean value"),
                                   modGlobals.LocalString("Standard deviation"),
                                   modGlobals.LocalString("Minimum"),
                                   modGlobals.LocalString("Maximum"),
                                   modGlobals.LocalString("Range"),
                                   modGlobals.LocalString("Sum"),
                                   modGlobals.LocalString("Index of Minimum"),
                                   modGlobals.LocalString("Index of Maximum"),
                                   modGlobals.LocalString("Number of Elements")}
        ' Assigning the WithEvents field connects this class's handlers to the shared options
        ' object.
        m_OptionsLoc = modGlobals.m_Options
    End Sub

    ''' <summary>
    ''' Reset runs first, while the containers still exist, because it calls Reset on each of them.
    ''' After that every reference is dropped.
    ''' </summary>
    Private Sub McMMData_Disconnect() Handles MyBase.Disconnect
        Reset()
        m_mcPoints = Nothing
        m_mcLines = Nothing
        m_mcRegions = Nothing
        oMeasOverlay = Nothing
        s_CapturedBackupState = Nothing
        s_nLastBackupOperationFlags = 0
        oSplitOverlay = Nothing
        If m_mcSplitLines IsNot Nothing Then
            m_mcSplitLines.Reset()
            m_mcSplitLines = Nothing
        End If
        m_MeasData.Clear()
        m_MeasData = Nothing
        m_ShownSubFeatures.Clear()
        m_ShownSubFeatures = Nothing
        m_SelectedSubFeatures.Clear()
        m_SelectedSubFeatures = Nothing
        ClearSortedObjects()
        m_OptionsLoc = Nothing
    End Sub

    ''' <summary>
    ''' Builds new containers for the new parent image and replaces the previous references.
    ''' </summary>
    Private Sub McMeasurementsOp_ParentChanged() Handles MyBase.ParentChanged
        CreateFeatureContainers()
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no parent image or the name is not one of the three cases. A
    ''' failure during creation is shown with Err.Description and also yields Nothing.
    ''' </summary>
    Private Function CreateMMFeatures(ByVal PropName As String) As McFeatures
        Dim feat As McFeatures = Nothing
        Dim img As McImage = Image
        If img IsNot Nothing Then
            Try
                Select Case PropName
                    Case "McPoints"
                        feat = CType(modGlobals.g_pApp, McEngineWrapper).CreateOperator("McPoints", img, "MMPoints")
                        feat.AutoDisplay = True
                    Case "McLines"
                        feat = CType(modGlobals.g_pApp, McEngineWrapper).CreateOperator("McLines", img, "MMLines")
                        feat.AutoDisplay = True
                    Case "McRegions"
                        feat = CType(modGlobals.g_pApp, McEngineWrapper).CreateOperator("McRegions", img, "MMRegions")
                        feat.AutoDisplay = True
                End Select
                If feat Is Nothing Then
                    MsgBox("Could not create features on " & img.Name)
                End If
            Catch ex As Exception
                MsgBox(Err.Description)
            End Try
        End If
        Return feat
    End Function

    Private Sub SetTrackDragging(ByVal feat As McFeatures)
        If feat Is Nothing Then Return
        ' Turns the flag bit on by writing the flag value into its own indexed slot; other option
        ' bits are untouched.
        feat.OptionFlags(CType(&H100000, mcOptionFlags)) = CType(&H100000, mcOptionFlags)
    End Sub

    Private Sub CreateFeatureContainers()
        m_mcPoints = CreateMMFeatures("McPoints")
        m_mcLines = CreateMMFeatures("McLines")
        m_mcRegions = CreateMMFeatures("McRegions")
        ' SetTrackDragging skips a container that is Nothing.
        SetTrackDragging(m_mcPoints)
        SetTrackDragging(m_mcLines)
        SetTrackDragging(m_mcRegions)
        ' Template value handed to the overlay setup in the next call.
        s_mcgotTemplatIDToUse = CType(1, QuavoFen.IQL.Display.Overlays.mcGraphOverlayTemplates)
        luSetupDisplayOverlaysForManualMeasurements()
    End Sub

    ''' <summary>
    ''' m_gbDeletingAll stays True while the measurements are cleared and is cleared again before
    ''' the container resets.
    ''' </summary>
    Public Sub Reset()
        modGlobals.m_gbDeletingAll = True
        ' Captured before clearing, so the image is marked modified, and the caches dirty, only
        ' when something was actually deleted.
        Dim hadMeasurements As Boolean = m_MeasData.Count > 0
        modGlobals.m_gbDeletingAll = True
        modGlogbals2.ClearCollection(m_MeasData, True)
        modGlobals.m_gbDeletingAll = False
        ' These calls assume Connect created the containers.
        m_mcPoints.Reset()
        m_mcLines.Reset()
        m_mcRegions.Reset()
        Dim blobF As McMMFeature
        For Each blobF In _blobFeatures.Values
            blobF.Reset()
        Next
        ' Each blob feature is reset before the dictionary drops it.
        _blobFeatures.Clear()
        If hadMeasurements Then
            SetImageModified(modGlobals.m_Options.SaveMeasToFile, True)
            SetDirtyMeas(enumSFDirtyFlags.sfdfAll)
        End If
        m_fIndex = 0
        modGlobals.m_gbDeletingAll = False
        m_HasHiddenFeatures = False
        DeleteSelectionPolygon()
    End Sub

    ''' <summary>
    ''' Does nothing unless bSaveMeasToFile is True. The global ignore flag is raised around the
    ''' write, so setting the image's Modified state does not trigger the usual modified
    ''' notification.
    ''' </summary>
    Public Sub SetImageModified(ByVal bSaveMeasToFile As Boolean, Optional ByVal bModify As Boolean = True)
        If Image Is Nothing Then
            Return
        End If
        If bSaveMeasToFile Then
            modGlobals.m_IgnoreModifiedNotification = True
            Image.Modified(False) = bModify
            modGlobals.m_IgnoreModifiedNotification = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the bits on the class caches and then on every measurement, so per-feature caches
    ''' rebuild as well.
    ''' </summary>
    Friend Sub SetDirtyMeas(Optional ByVal Flags As enumSFDirtyFlags = enumSFDirtyFlags.sfdfAll)
        SetDirtySf(Flags)
        Dim mmF As McMMFeature
        If (Flags Or enumSFDirtyFlags.sfdfFeatureMustRebuild) <> 0 OrElse (Flags Or enumSFDirtyFlags.sfdfMaskSubFeature) <> 0 Then
            For Each mmF In m_MeasData
                mmF.SetDirtyFeature(Flags, True)
            Next
        End If
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Dim nCount As Integer = m_MeasData.Count
            Return nCount
        End Get
    End Property

    Friend ReadOnly Property Modified() As Boolean
        Get
            Dim bModified As Boolean = m_Modified
            Return bModified
        End Get
    End Property

    ''' <summary>
    ''' Sum of each measurement's Rows(True, True), recomputed only when the shown-rows bit is set.
    ''' </summary>
    Public ReadOnly Property Rows() As Integer
        Get
            If (m_DirtyFlags And enumSFDirtyFlags.sfdfShownRows) <> 0 Then
                CreateListOfSubFeatures()
            End If
            Dim nRows As Integer = m_ShownRows
            Return nRows
        End Get
    End Property

    Friend Sub CreateListOfSubFeatures()
        Dim globalIdx As Integer
        Dim mmF As McMMFeature
        Dim totalRows, nRows, nFeatRows As Integer
        Dim sfList As CollectionSf
        Dim sf As McMMSubFeature
        ' A large single blob uses the first measurement's own list directly and returns after one
        ' pass. No GlobalIndex is assigned in that case.
        If IsLargeSingleBlob() Then
            For Each mmF In m_MeasData
                nRows = mmF.Rows(True, True)
                m_ShownSubFeatures = mmF.ListOfSubFeatures()
                m_ShownRows = nRows
                m_DirtyFlags = m_DirtyFlags And Not enumSFDirtyFlags.sfdfShownRows
                Return
            Next
        End If
        totalRows = 0
        m_ShownSubFeatures = New CollectionSf
        globalIdx = 0
        ' Numbers sub-features across measurements in list order. For example, measurements
        ' holding 2 and 3 sub-features give indices 0,1 and 2,3,4.
        For Each mmF In m_MeasData
            nFeatRows = mmF.Rows(True, True)
            totalRows = totalRows + nFeatRows
            sfList = mmF.ListOfSubFeatures()
            For Each sf In sfList
                sf.GlobalIndex = globalIdx
                m_ShownSubFeatures.Add(sf)
                globalIdx = globalIdx + 1
            Next
        Next
        m_ShownRows = totalRows
        m_DirtyFlags = m_DirtyFlags And Not enumSFDirtyFlags.sfdfShownRows
    End Sub

    ''' <summary>
    ''' Strings are looked up by key, a sub-feature object is returned unchanged, and anything else
    ''' is treated as a number. A number outside 0 to Count-1 returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property SubFeature(ByVal Index As Object) As McMMSubFeature
        Get
            If (m_DirtyFlags And enumSFDirtyFlags.sfdfShownRows) <> 0 Then
                CreateListOfSubFeatures()
            End If
            If TypeOf Index Is String Then
                Return m_ShownSubFeatures.Item(Index)
            End If
            If TypeOf Index Is McMMSubFeature Then
                Return CType(Index, McMMSubFeature)
            End If
            If Index < 0 OrElse Index >= m_ShownSubFeatures.Count Then
                Return Nothing
            End If
            Return m_ShownSubFeatures(CInt(Index))
        End Get
    End Property

    ''' <summary>
    ''' A name with no bounds or existence check; what happens on an unknown name is up to
    ''' CollectionSf.
    ''' </summary>
    Default Public ReadOnly Property SubFeature(ByVal Name As String) As McMMSubFeature
        Get
            If (m_DirtyFlags And enumSFDirtyFlags.sfdfShownRows) <> 0 Then
                CreateListOfSubFeatures()
            End If
            Return m_ShownSubFeatures(Name)
        End Get
    End Property

    Public ReadOnly Property SubFeatures() As CollectionSf
        Get
            If (m_DirtyFlags And enumSFDirtyFlags.sfdfShownRows) <> 0 Then
                CreateListOfSubFeatures()
            End If
            Return m_ShownSubFeatures
        End Get
    End Property

    Friend ReadOnly Property Features() As CollectionFeatures
        Get
            Return m_MeasData
        End Get
    End Property

    ''' <summary>
    ''' Loops over every feature type and then every measurement. The result is grouped by type,
    ''' holds only non-empty containers, and lists each once even when measurements share a
    ''' container.
    ''' </summary>
    Public Function GetMcFeatures() As List(Of McFeatures)
        Dim result As New List(Of McFeatures)
        Dim fType As McMeasurements.enumMMFeatures
        Dim feat As McFeatures
        Dim mmF As McMMFeature
        For Each fType In [Enum].GetValues(GetType(McMeasurements.enumMMFeatures))
            For Each mmF In m_MeasData
                feat = mmF.GetFeatures(fType)
                If feat IsNot Nothing AndAlso feat.Count > 0 AndAlso Not result.Contains(feat) Then
                    result.Add(feat)
                End If
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Same filter for a single feature type, in measurement order.
    ''' </summary>
    Public Function GetMcFeatures(ByVal fType As McMeasurements.enumMMFeatures) As List(Of McFeatures)
        Dim result As New List(Of McFeatures)
        Dim feat As McFeatures
        Dim mmF As McMMFeature
        For Each mmF In m_MeasData
            feat = mmF.GetFeatures(fType)
            If feat IsNot Nothing AndAlso feat.Count > 0 AndAlso Not result.Contains(feat) Then
                result.Add(feat)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' A name that is not found yields Nothing, because GetMeasurementByName swallows the lookup
    ''' exception. A numeric index outside the range also yields Nothing. And evaluates both
    ''' comparisons.
    ''' </summary>
    Public ReadOnly Property Item(ByVal NItem As Object) As McMMFeature
        Get
            Dim mmF As McMMFeature = Nothing
            If TypeName(NItem) = "String" Then
                mmF = GetMeasurementByName(CStr(NItem))
            ElseIf NItem >= 0 And NItem < m_MeasData.Count Then
                mmF = m_MeasData.Item(NItem)
            End If
            Return mmF
        End Get
    End Property

    Private Function GetMeasurementByName(ByVal Name As String) As McMMFeature
        Dim mmF As McMMFeature
        Try
            mmF = m_MeasData(Name)
        Catch ex As Exception
            mmF = Nothing
        End Try
        Return mmF
    End Function

    ''' <summary>
    ''' Neither sets dirty flags nor raises MeasurementCreated; callers use NotifyMeasurementCreated
    ''' and SetDirtyMeas for that.
    ''' </summary>
    Public Sub Add(ByVal NewMeasurement As McMMFeature)
        m_MeasData.Add(NewMeasurement)
    End Sub

    Friend Sub NotifyMeasurementCreated(ByVal NewMeasurement As McMMFeature)
        RaiseEvent MeasurementCreated(NewMeasurement)
    End Sub

    Public Sub Refresh()
        ' The overlay is hidden while every feature display is rebuilt, then restored to its
        ' previous visibility rather than forced visible.
        Dim wasVisible As Boolean = oMeasOverlay.Visible
        oMeasOverlay.Visible = False
        Dim mmF As McMMFeature
        For Each mmF In m_MeasData
            mmF.SetDirtyFeature(enumSFDirtyFlags.sfdfFeaturesDisplay, True)
        Next
        RefreshIfDirty()
        modGlobals.m_FeaturesDispalyChanged = False
        oMeasOverlay.Visible = wasVisible
    End Sub

    ''' <summary>
    ''' Each measurement is refreshed one step late so it can be compared with the next one.
    ''' Containers are refreshed only when the next measurement uses different ones, and the last
    ''' measurement always refreshes. For example, if A and B share containers and C differs, the
    ''' calls are A(False), B(True), C(True).
    ''' </summary>
    Friend Sub RefreshIfDirty()
        Dim bRefreshContainers As Boolean
        Dim prevF As McMMFeature = Nothing
        bRefreshContainers = True
        Dim mmF As McMMFeature
        For Each mmF In m_MeasData
            If prevF IsNot Nothing Then
                bRefreshContainers = Not prevF.HaveSameContainers(mmF)
                prevF.Refresh(bRefreshContainers)
            End If
            prevF = mmF
        Next
        If prevF IsNot Nothing Then
            prevF.Refresh(True)
        End If
        RaiseEvent AfterRefresh()
    End Sub

    ''' <summary>
    ''' oSelRows must be a CollectionSf or the cast throws. When FromArray returns Nothing, nothing
    ''' is recorded.
    ''' </summary>
    Public Sub SetSelection(ByVal oSelRows As Object, ByVal iAdd As McMeasurements.enumMMSelTypes, ByVal DataFrom As Integer)
        Dim selCmd As SelectionCommand
        Dim selRows As CollectionSf = CType(oSelRows, CollectionSf)
        selCmd = SelectionCommand.FromArray(Me, iAdd, selRows, CType(DataFrom, Globals.eSource))
        If selCmd IsNot Nothing Then
            selCmd.Record(CType(4, McCommand.RecordOptions))
        End If
    End Sub

#Region "define the current class of MM and Tools availability"
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds mmtLast + 1 flags.
    ''' </summary>
    Private m_EnabledTools(McMeasurements.enumMMTypesButtons.mmtLast) As Boolean
#End Region

    Friend m_Busy As Boolean

#Region "Filters"
    Public LastCountTotal As Long = 0
    Public LastCountInRange As Long = 0
#End Region


#Region "SetDataAdapter Properties"
    ''' <summary>
    ''' Upper bound 9, giving ten slots.
    ''' </summary>
    Private Stats(9) As Double

#End Region

    Public Event AfterRefresh As AfterRefreshEventHandler

    Private _polygonFeatures As McFeatures = Nothing


#Region "Blob Features"

    ''' <summary>
    ''' One measurement feature per blob type. Reset resets each one and then empties the
    ''' dictionary.
    ''' </summary>
    Private _blobFeatures As New Dictionary(Of McMeasurements.enumMMSTypes, McMMFeature)

    Private m_SortedObjects As New List(Of McSortedObjects)
#End Region
#Region "load/save"
    Friend FillRowData As Boolean = False


#End Region
#Region "Add"
    Private _addCm As AddCommand

    Private m_tmpMMFeature As McMMFeature = Nothing

#End Region
End Class
