' Keeps one measurement feature: the point, line and region containers it reads, the subfeatures
' created over entries of those containers, and the display settings applied to their graphic
' objects. Create or CreateDerived stores the containers and start indexes. Then either
' CreateSubFeatures runs directly, or Rebuild computes the geometry in temporary containers, hands
' it back, and calls CreateSubFeatures itself. Changes are tracked in two flag sets: the feature's
' own dirty flags, and the group flags, which a blob holds locally and other features hold on the
' parent McMMData. Refresh clears the feature's own flags after its optional container redraw,
' which tests them for each group in turn.
#Region " Imports "
Imports System.IO
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports QuavoFen.Controls.Common.Cs
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Tools
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.IO
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Framework
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Overlays
#End Region
''' <summary>
''' A feature belongs to the McMMData given at construction. A non-blob shares its containers,
''' displayed-objects cache and group flags with the other features of that parent. A blob owns all
''' three.
''' </summary>
<ComVisible(False)> Public Class McMMFeature
    ''' <summary>
    ''' Bit groups for the four container kinds. efgAll sets the low five bits, which covers every
    ''' named group, so clearing one group from it leaves the others set.
    ''' </summary>
    <Flags()> Public Enum eFeatureGroupFlags As Integer
        efgNone = 0
        efgPoints = &H1                       ' 1
        efgLines = &H2                        ' 2
        efgRegions = &H4                      ' 4
        efgHoles = &H8                        ' 8
        efgAll = &H1F                         ' 31
    End Enum
#Region " Graph Objects "
    ''' <summary>
    ''' The containers are declared WithEvents so the removal and restructuring handlers at the end
    ''' of the class can drop cached displayed objects.
    ''' </summary>
    Private WithEvents m_mcPoints As McPoints

    Private WithEvents m_mcLines As McLines

    Private WithEvents m_mcRegions As McRegions
    ''' <summary>
    ''' Filtered view of m_SubFeatures. CreateListOfLocalSubFeatures rebuilds it on each Rows or
    ''' SubFeatureCount read, and ListOfSubFeatures returns it as it stands.
    ''' </summary>
    Private m_cShownSubFeatures As McMMData.CollectionSf = New McMMData.CollectionSf

    ''' <summary>
    ''' Holes are tracked only after Create, Rebuild or RefreshFeaturesDisplay assigns them. While
    ''' this is Nothing, the fill logic in RefreshFeaturesDisplay forces regions to be treated as
    ''' solid.
    ''' </summary>
    Private WithEvents m_mcHoles As McRegions

    Friend ReadOnly Property Holes() As McRegions
        Get
            Return m_mcHoles
        End Get
    End Property
#End Region

    Private m_MDParent As McMMData

    ''' <summary>
    ''' First entry in each container that belongs to this feature. The counts below it are the
    ''' numbers of entries added for the feature. Both are set by SetStartIndex or CreateDerived and
    ''' read when subfeatures are first created.
    ''' </summary>
    Private m_mcStartPointFeatureIndex As Integer

    Private m_mcStartLineFeatureIndex As Integer

    Private m_mcStartRegionFeatureIndex As Integer

    Private m_mcNNewPoints As Integer

    Private m_mcNNewLines As Integer

    Private m_mcNNewRegions As Integer

    'keeping track of the info of created subfeatures
    ' these are guaranteed to have been sorted according to type 
    Private m_SubFeatures As McMMData.CollectionSf = New McMMData.CollectionSf()

    ''' <summary>
    ''' Set by Create or CreateDerived. A blob keeps its own displayed-objects cache and group
    ''' flags, and Reset clears its containers. A non-blob only drops its references to them.
    ''' </summary>
    Private m_bBlob As Boolean = False

    ''' <summary>
    ''' Counter behind CreateUniqueName. Rebuild sets it back to zero for incremental distance after
    ''' deleting the old subfeatures.
    ''' </summary>
    Private m_sfIndex As Long = 0

    'This class's properties
    Private m_FeatureType As McMeasurements.enumMMTypes

    Friend IncrementalDistance As IncrementalDistanceOptions

    Private m_Key As String

    Private m_Name As String

    Private m_IsPickPointFeature As Boolean

    Private m_lPointToolIndex As Integer

    ' parents of a derived feature
    Private m_Parents As McMMData.CollectionSf = New McMMData.CollectionSf()

    ''' <summary>
    ''' True while CreateSubFeatures runs over a feature that already has subfeatures. In that mode
    ''' AddSubFeature refreshes matching subfeatures instead of creating new ones.
    ''' </summary>
    Private m_bRebuild As Boolean

    ''' <summary>
    ''' Holds the data passed to Create, later replaced by the result read back from the pick point
    ''' tool in Rebuild. GetToolData indexes into it.
    ''' </summary>
    Private m_ToolData As Object

    ' collect the dirty flags for updating self in response to various change events
    Private m_DirtyFeatureFlags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfNone

    'used to set the bit mask when adding a large blob to measurements
    Private m_OptionsFlag As eFeatureGroupFlags

    'used to size the bit mask feature as performance during
    'objects actions is directly related to the bit map feature size 1000 seems OK
    Private m_LargeBlobLimit As Integer

    ''' <summary>
    ''' Set in AddBlobSubFeatures when the container holds more entries than its limit. From then on
    ''' subfeatures are not filtered, locked or refreshed one by one, and the display relies on
    ''' m_BlobMaskBitmap.
    ''' </summary>
    Private m_LargeBlob As Boolean

    Private m_BlobMaskBitmap As McGraphObjBitmap

    ''' <summary>
    ''' Backing store used only by blobs. It is reached through _DisplayObjectsColl, which creates
    ''' it on first use.
    ''' </summary>
    Private __DisplayObjectsColl As Dictionary(Of McFeatures, McDisplayedObjects)

    Public Property Name() As String
        Get
            Name = m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Friend ReadOnly Property ParentMD() As McMMData
        Get
            Return m_MDParent
        End Get
    End Property

    Public ReadOnly Property IsLargeBlob() As Boolean
        Get
            Return m_LargeBlob
        End Get
    End Property

    Public ReadOnly Property Parents() As McMMData.CollectionSf
        Get
            Return m_Parents
        End Get
    End Property

    ''' <summary>
    ''' May differ from the type the feature was created with. CreateSubFeatures turns
    ''' point-to-point into line, and ValidateFeatureType can turn circles, ellipses and rectangles
    ''' into polygons.
    ''' </summary>
    Public ReadOnly Property FeatureType() As McMeasurements.enumMMTypes
        Get
            FeatureType = m_FeatureType
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            Return m_Key
        End Get
    End Property

    ''' <summary>
    ''' Write-only switch applied to every subfeature, hidden ones included.
    ''' </summary>
    Public WriteOnly Property Selected() As Boolean
        Set(ByVal value As Boolean)
            Dim sf As McMMSubFeature
            For Each sf In m_SubFeatures
                sf.Selected = value
            Next
        End Set
    End Property

    ''' <summary>
    ''' The live collection in creation order, hidden subfeatures included.
    ''' </summary>
    Friend ReadOnly Property AllSubFeatures() As McMMData.CollectionSf
        Get
            Return m_SubFeatures
        End Get
    End Property

    ''' <summary>
    ''' Reading Rows replaces m_cShownSubFeatures, so a list obtained earlier from ListOfSubFeatures
    ''' is no longer current. Example: with A shown, B hidden, and C not hidden but with Show False,
    ''' Rows() is 2, Rows(True, True) is 1 and Rows(False) is 3.
    ''' </summary>
    Public ReadOnly Property Rows(Optional ByVal IgnoreHidden As Boolean = True, Optional ByVal OnlyVisible As Boolean = False) As Integer
        Get
            CreateListOfLocalSubFeatures(IgnoreHidden, OnlyVisible)
            Return m_cShownSubFeatures.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the list built by the most recent Rows, SubFeatureCount or
    ''' CreateListOfLocalSubFeatures call, not a freshly filtered one.
    ''' </summary>
    Friend Function ListOfSubFeatures() As McMMData.CollectionSf
        Return m_cShownSubFeatures
    End Function

    ''' <summary>
    ''' The index counts hidden subfeatures too. Any failing lookup, such as an index out of range,
    ''' gives Nothing instead of an exception.
    ''' </summary>
    Friend Function rawSubFeature(ByVal Index As Integer) As McMMSubFeature
        Try
            rawSubFeature = m_SubFeatures(Index)
        Catch ex As Exception
            rawSubFeature = Nothing
        End Try
    End Function

    ''' <summary>
    ''' For a large blob both filters are ignored and the shown list becomes the same collection
    ''' object as m_SubFeatures, so a change to one shows in the other.
    ''' </summary>
    Friend Function CreateListOfLocalSubFeatures(Optional ByVal IgnoreHidden As Boolean = True, Optional ByVal OnlyVisible As Boolean = False) As McMMData.CollectionSf
        If m_LargeBlob Then
            m_cShownSubFeatures = m_SubFeatures
            Return m_cShownSubFeatures
        End If
        m_cShownSubFeatures = New McMMData.CollectionSf
        Dim sf As McMMSubFeature
        For Each sf In m_SubFeatures
            If Not IgnoreHidden OrElse Not sf.Hidden Then
                If Not OnlyVisible OrElse sf.Show Then
                    m_cShownSubFeatures.Add(sf)
                End If
            End If
        Next
        Return m_cShownSubFeatures
    End Function

    ''' <summary>
    ''' With IgnoreHidden the index counts only non-hidden subfeatures. With IgnoreHidden False, or
    ''' for a large blob, it is the raw position. Example: for A, hidden B, C, SubFeature(1) returns
    ''' C but SubFeature(1, False) returns B.
    ''' </summary>
    Public ReadOnly Property SubFeature(ByVal Index As Integer, Optional ByVal IgnoreHidden As Boolean = True) As McMMSubFeature
        Get
            If m_LargeBlob Then Return m_SubFeatures(Index)
            If Not IgnoreHidden Then
                If Index >= 0 AndAlso Index < m_SubFeatures.Count Then Return m_SubFeatures(Index)
                Return Nothing
            End If
            ' visibleIndex starts at -1 so the first non-hidden subfeature reaches 0. The match is
            ' tested right after incrementing, so for a non-negative index the returned subfeature
            ' is the one that just reached it.
            Dim visibleIndex As Integer = -1
            For Each sf As McMMSubFeature In m_SubFeatures
                If Not sf.Hidden Then visibleIndex = visibleIndex + 1
                If visibleIndex = Index Then Return sf
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The number of subfeatures, counted as SubFeature indexes them: with IgnoreHidden only the
    ''' non-hidden ones, with OnlyVisible only the shown ones. As Rows, it rebuilds the list that
    ''' ListOfSubFeatures then returns.
    ''' </summary>
    Public ReadOnly Property SubFeatureCount(Optional ByVal IgnoreHidden As Boolean = True, Optional ByVal OnlyVisible As Boolean = False) As Integer
        Get
            Return Rows(IgnoreHidden, OnlyVisible)
        End Get
    End Property

    ''' <summary>The feature containers by the index GetFeatures takes.</summary>
    Public Enum mcmmfTypes
        mcmmfPoint = 0
        mcmmfLine = 1
        mcmmfRegion = 2
    End Enum

    ''' <summary>
    ''' For pitch with line, the main subfeature is the first one with non-zero Flags. For every
    ''' other type it is simply the first. An empty feature gives Nothing.
    ''' </summary>
    Public ReadOnly Property MainSubFeature() As McMMSubFeature
        Get
            If m_SubFeatures.Count > 0 Then
                If FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine Then
                    For Each sf As McMMSubFeature In m_SubFeatures
                        If sf.Flags <> 0 Then Return sf
                    Next
                Else
                    Return m_SubFeatures(0)
                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns either a new collection (pitch with line, all subfeatures in order) or a single
    ''' McMMSubFeature, so callers must check which type they received.
    ''' </summary>
    Public ReadOnly Property MainSubFeatures() As Object
        Get
            Dim sfColl As McMMData.CollectionSf
            Dim sf As McMMSubFeature
            If m_SubFeatures.Count > 0 Then
                If FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine Then
                    sfColl = New McMMData.CollectionSf
                    For Each sf In m_SubFeatures
                        sfColl.Add(sf)
                    Next
                    Return sfColl
                End If
                Return MainSubFeature
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' A feature counts as derived exactly when CreateDerived has recorded at least one parent
    ''' subfeature.
    ''' </summary>
    Public ReadOnly Property IsDerived() As Boolean
        Get
            IsDerived = m_Parents.Count > 0
        End Get
    End Property

    Private Sub Class_Initialize_Renamed()
        m_FeatureType = 0
    End Sub

    Friend Sub New(ByVal Parent As McMMData)
        MyBase.New()
        m_MDParent = Parent
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Runs with selection-change notifications suppressed. For a non-blob the cleared dictionary
    ''' is the parent's shared one, so every feature of that parent loses its cached displayed
    ''' objects. Only blobs reset their containers and mask bitmap; a non-blob just drops its
    ''' references. Parents are then detached in both directions before the subfeatures are cleared.
    ''' </summary>
    Public Sub Reset()
        modGlogbals2.m_IgnoreSelectionChange = True
        _DisplayObjectsColl.Clear()
        If m_bBlob Then
            If m_mcPoints IsNot Nothing Then m_mcPoints.Reset()
            If m_mcRegions IsNot Nothing Then
                If m_mcRegions.Holes IsNot Nothing Then m_mcRegions.Holes.Reset()
                m_mcRegions.Reset()
            End If
            If m_mcLines IsNot Nothing Then m_mcLines.Reset()
            ClearBlobBitmapMask()
        End If
        m_mcPoints = Nothing
        m_mcRegions = Nothing
        m_mcLines = Nothing
        m_mcHoles = Nothing
        Dim sf As McMMSubFeature
        For Each sf In m_Parents
            sf.RemoveChild(Me)
        Next
        m_Parents.Clear()
        ' The second argument is False while a delete-all is in progress.
        modGlogbals2.ClearCollection(m_SubFeatures, Not modGlobals.m_gbDeletingAll)
        modGlogbals2.m_IgnoreSelectionChange = False
    End Sub

    ''' <summary>
    ''' The subfeature is reset before it leaves the collection. A subfeature that belongs to
    ''' another feature is ignored.
    ''' </summary>
    Public Function DeleteSubFeature(ByVal sf As McMMSubFeature) As Boolean
        If m_SubFeatures.Contains(sf) Then
            sf.Reset()
            m_SubFeatures.Remove(sf)
        End If
    End Function

    ''' <summary>
    ''' Performs the same teardown as Reset.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Reset()
    End Sub

    ''' <summary>
    ''' Returns True whenever GetPointToolIndex gives 0 for the type. Otherwise the required
    ''' container must hold enough entries past the start index. Example: pitch with line and start
    ''' line index 3 needs at least 5 lines; with 4 it returns False, and Create then tries Rebuild.
    ''' </summary>
    Private Function IsValid() As Boolean
        IsValid = False
        If GetPointToolIndex(CType(m_FeatureType, McMeasurements.enumMMTools)) <> 0 Then
            Select Case m_FeatureType
                Case McMeasurements.enumMMTypes.mmttBestFitCircle
                    If m_mcRegions Is Nothing OrElse m_mcRegions.Count < m_mcStartRegionFeatureIndex + 1 Then Exit Function
                Case McMeasurements.enumMMTypes.mmttPointToPoint _
                    , McMeasurements.enumMMTypes.mmttBestFitLine _
                    , McMeasurements.enumMMTypes.mmttBestFitArc
                    If m_mcLines Is Nothing OrElse m_mcLines.Count < m_mcStartLineFeatureIndex + 1 Then Exit Function
                Case McMeasurements.enumMMTypes.mmttPitchWithLine
                    If m_mcLines Is Nothing OrElse m_mcLines.Count < m_mcStartLineFeatureIndex + 2 Then Exit Function
                Case McMeasurements.enumMMTypes.mmttAngle
                    If m_mcLines Is Nothing OrElse m_mcLines.Count < m_mcStartLineFeatureIndex + 2 Then Exit Function
            End Select
        End If
        IsValid = True
    End Function

    ''' <summary>
    ''' Marks the types that Rebuild builds through the pick point tool and caches their tool index.
    ''' It must run after m_FeatureType is set, as Create and CreateDerived ensure.
    ''' </summary>
    Private Sub SetProperties()
        m_IsPickPointFeature = False
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttBestFitCircle _
                , McMeasurements.enumMMTypes.mmttPitchWithLine _
                , McMeasurements.enumMMTypes.mmttAngle _
                , McMeasurements.enumMMTypes.mmttAngleBetweenLines _
                , McMeasurements.enumMMTypes.mmttBestFitLine _
                , McMeasurements.enumMMTypes.mmttBestFitArc
                m_IsPickPointFeature = True
        End Select
        m_lPointToolIndex = GetPointToolIndex(CType(m_FeatureType, McMeasurements.enumMMTools))
    End Sub

    ''' <summary>
    ''' The container's cached displayed objects are marked stale before the subfeature is created,
    ''' so Create works from a freshly read collection. When Create fails, nothing is added and
    ''' Nothing is returned.
    ''' </summary>
    Friend Function AddBlobSubFeature(ByVal pFeatures As McFeatures, ByVal Index As Integer) As McMMSubFeature
        Dim sfFlags As McMMSubFeature.mcmmsfFlags
        Dim sf As McMMSubFeature = New McMMSubFeature
        sfFlags = &H308
        FeatureDisplayedObjectsSetStale(pFeatures)
        If sf.Create(Me, McMMSubFeature.mcmmsfTypes.mcmmsfRegion, pFeatures, Index, sfFlags, GetMeasures(pFeatures)) Then
            m_SubFeatures.Add(sf)
            Return sf
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' In create mode a new subfeature is appended to m_SubFeatures. In rebuild mode nothing is
    ''' created: the first subfeature matching the container and index only has its display updated,
    ''' and Nothing comes back when no match exists.
    ''' </summary>
    Friend Function AddSubFeature(ByVal sfType As McMMSubFeature.mcmmsfTypes _
        , ByVal pFeatures As McFeatures _
        , ByVal Index As Integer _
        , ByVal Flags As McMMSubFeature.mcmmsfFlags _
        , ByVal ParentMeasures As McMeasures) As McMMSubFeature
        Dim newSf As McMMSubFeature = Nothing
        Dim sf As McMMSubFeature = Nothing
        If m_bRebuild Then
            ' on rebuild only update the display of the matching existing subfeature
            For Each sf In m_SubFeatures
                If sf.IsTheSame(pFeatures, Index) Then
                    sf.UpdateDisplayElements()
                    newSf = sf
                    Exit For
                End If
            Next
        Else
            sf = New McMMSubFeature
            If sf.Create(Me, sfType, pFeatures, Index, Flags, ParentMeasures) Then
                m_SubFeatures.Add(sf)
                newSf = sf
            End If
        End If
        Return newSf
    End Function

    ''' <summary>
    ''' Each subfeature is asked to update its name after the feature's name changes.
    ''' </summary>
    Friend Sub SetNewName(ByVal newName As String)
        Name = newName
        Dim sf As McMMSubFeature
        For Each sf In m_SubFeatures
            sf.UpdateName()
        Next
    End Sub

    ''' <summary>
    ''' UserData is cleared before removal so the removed bitmap no longer points back to this
    ''' feature.
    ''' </summary>
    Private Sub ClearBlobBitmapMask()
        If m_BlobMaskBitmap IsNot Nothing Then
            m_BlobMaskBitmap.UserData = Nothing
            m_BlobMaskBitmap.Remove(False)
            m_BlobMaskBitmap = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without a mask bitmap. The OLE color is rebuilt with red and blue swapped
    ''' before ToWin32, which packs it as red-green-blue with opaque alpha added. Example: OLE red
    ''' &amp;H0000FF gives R=255; the swapped color packs to &amp;HFF0000, so entry 1 becomes
    ''' &amp;HFFFF0000.
    ''' </summary>
    Private Sub SetMaskColor(ByVal col As Integer)
        If m_BlobMaskBitmap Is Nothing Then Return
        Dim maskColor As Color = ColorTranslator.FromOle(col)
        Dim palette As Object = m_BlobMaskBitmap.Palette(False)
        ' the mask is black/white, entry 1 takes the class color
        palette(1) = &HFF000000 Or ColorTranslator.ToWin32(Color.FromArgb(255, maskColor.B, maskColor.G, maskColor.R))
        m_BlobMaskBitmap.Palette(True) = palette
    End Sub

    ''' <summary>
    ''' The features of the first subfeature stand for the whole blob. Returns Nothing unless the
    ''' feature is a large blob with at least one subfeature.
    ''' </summary>
    Friend Function GetBlobFeatures() As McFeatures
        If Not IsLargeBlob Then Return Nothing
        If m_SubFeatures.Count > 0 Then
            Dim sf As McMMSubFeature = m_SubFeatures(0)
            Return sf.GetFeatures()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates one subfeature per container entry. Flags receive the blob bit for the type and lose
    ''' &amp;H1 and &amp;H100; a line with &amp;H201 or &amp;H301 ends up as &amp;H200 Or
    ''' mcmmsffLBlob. Above the container's limit the feature becomes a large blob: a bitmap mask
    ''' replaces individual display objects, and SimpleCreate adds every entry from 0, ignoring
    ''' lStartIndex. Otherwise AddSubFeature runs from lStartIndex with data table updates held off.
    ''' </summary>
    Private Sub AddBlobSubFeatures(ByVal pFeatures As McFeatures _
        , ByVal pMeasures As McMeasures _
        , ByVal sfType As McMMSubFeature.mcmmsfTypes _
        , ByVal Flags As McMMSubFeature.mcmmsfFlags _
        , Optional ByVal lStartIndex As Integer = 0)
        Dim blobFlag As McMMSubFeature.mcmmsfFlags = 0
        Select Case sfType
            Case McMMSubFeature.mcmmsfTypes.mcmmsfPoint
                blobFlag = McMMSubFeature.mcmmsfFlags.mcmmsffPBlob
            Case McMMSubFeature.mcmmsfTypes.mcmmsfLine
                blobFlag = McMMSubFeature.mcmmsfFlags.mcmmsffLBlob
            Case McMMSubFeature.mcmmsfTypes.mcmmsfRegion
                blobFlag = McMMSubFeature.mcmmsfFlags.mcmmsffRBlob
        End Select
        Flags = (Flags Or blobFlag) And Not &H1 And Not &H100
        pFeatures.SetFromMaskMethod = mcSetFromMaskMethod.mcsfmSetFeatures

        Dim progress As Double, progressStep As Double
        Dim i As Integer
        Dim largeBlobLimit As Long = CLng(pFeatures.SourceFlags(Type.Missing, mcSourceFlagsType.mcsfPropertyCurrentValue))
        Dim lastProgress As Integer
        Dim busyState As McBusyState = g_pApp.SetBusyState(32514, True, "")
        busyState.SetProgressInfo(My.Resources.CreatingSubFeatures, 2, 0, 100, 0)
        ' Progress is split into Count + 1 steps, and the meter only updates once the running
        ' value passes the last reported value by more than 1. Example: 199 entries give steps of
        ' 0.5, reported as 2, 4, 6 percent and so on.
        progressStep = 100 / (pFeatures.Count + 1)
        progress = 0
        lastProgress = CInt(progress)
        busyState.SetProgress(lastProgress)

        Dim sf As McMMSubFeature
        Dim bitMask As McBitMask
        Dim ignoreUpdate As Boolean
        ' The limit is read from the container's source flags. A container with exactly that many
        ' entries still takes the per-subfeature path.
        If pFeatures.Count > largeBlobLimit Then
            ' a large blob is shown as a bit mask instead of individual display objects
            m_LargeBlob = True
            ' The mask is made from the features and attached to the container's display overlay.
            ' UserData links it back to this feature, the color comes from the active class, and
            ' overlay-change handling is held off while creation completes.
            bitMask = pFeatures.CreateFeatureMask(4)
            ClearBlobBitmapMask()
            m_BlobMaskBitmap = pFeatures.AutoDisplayOverlay.Add("McGraphObjBitmap", 0, True)
            With m_BlobMaskBitmap
                .UserData = Me
                .Style(24) = 8
                .SetBitmap(bitMask, -1, 2)
                .Style(mcGraphObjStyle.mcgosBorderStyle) = 0
                SetMaskColor(ColorTranslator.ToOle(m_Options.Classes(m_Options.ActiveClass).LineColor))
                .SetPosition(0, 0, False, False)
                modGlobals.m_IgnoreOverlayChange = True
                .Style(1) = 1
                .NotifyCreationComplete()
                modGlobals.m_IgnoreOverlayChange = False
            End With
            For i = 0 To pFeatures.Count - 1
                progress = progress + progressStep
                If progress > lastProgress + 1 Then
                    lastProgress = CInt(progress)
                    ' A True result from SetProgress ends the loop at once, keeping the
                    ' subfeatures added so far.
                    If busyState.SetProgress(lastProgress) Then Return
                End If
                sf = New McMMSubFeature
                If sf.SimpleCreate(Me, sfType, pFeatures, i, Flags, pMeasures) Then
                    m_SubFeatures.Add(sf)
                End If
            Next
        Else
            ignoreUpdate = modGlobals.m_IgnoreDataTableUpdate
            modGlobals.m_IgnoreDataTableUpdate = True
            For i = lStartIndex To pFeatures.Count - 1
                progress = progress + progressStep
                If progress > lastProgress + 1 Then
                    lastProgress = CInt(progress)
                    ' The saved data-table flag is restored before the early return, so a stop
                    ' does not leave table updates switched off.
                    If busyState.SetProgress(lastProgress) Then modGlobals.m_IgnoreDataTableUpdate = ignoreUpdate : Return
                End If
                AddSubFeature(sfType, pFeatures, i, Flags, pMeasures)
            Next
            modGlobals.m_IgnoreDataTableUpdate = ignoreUpdate
        End If
        busyState.ShowProgressMeter = False
    End Sub

    ''' <summary>
    ''' Measures are fetched only when the analysis license flag is set. Otherwise Nothing is passed
    ''' on and subfeatures are created without measures. The late-bound call expects the container
    ''' to expose Measures.
    ''' </summary>
    Private Function GetMeasures(ByVal features As McFeatures) As McMeasures
        If modGlobals._bAnalysisLicensed Then
            Return CObj(features).Measures
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Called from Create for a valid new feature and from Rebuild after new geometry has been
    ''' handed back. When subfeatures already exist it runs in rebuild mode, starting at the
    ''' container index of the first non-hidden subfeature, so AddSubFeature only refreshes matches.
    ''' Selection changes are suppressed throughout, and the previous setting is restored on both
    ''' the normal and the error exit.
    ''' </summary>
    Private Sub CreateSubFeatures()
        Dim nLength As Integer
        On Error GoTo Err_
        Dim sfFlags As McMMSubFeature.mcmmsfFlags
        Dim i As Integer, startIndex As Integer, lastIndex As Integer
        Dim ignoreSelection As Boolean
        Dim nSubFeatures As Short = CShort(m_SubFeatures.Count)
        m_bRebuild = nSubFeatures > 0
        startIndex = GetFeatureIndex()
        If m_bRebuild Then
            startIndex = SubFeature(0, True).FeatureIndex
        End If
        ignoreSelection = modGlogbals2.m_IgnoreSelectionChange
        modGlogbals2.m_IgnoreSelectionChange = True
        sfFlags = &H301
        Dim features As McFeatures
        Dim measures As McMeasures = Nothing
        Dim sfType As McMMSubFeature.mcmmsfTypes
        ' Each type picks its container, measures, subfeature type and flags. The best fit types
        ' add extra type bits to the line or region type with Or.
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttBestFitLine _
                , McMeasurements.enumMMTypes.mmttBestFitArc
                sfFlags = &H201
                features = m_mcLines
                measures = GetMeasures(m_mcLines)
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfLine
                If m_FeatureType = McMeasurements.enumMMTypes.mmttBestFitLine Then
                    sfType = sfType Or McMMSubFeature.mcmmsfTypes.mcmmsfBestFit
                End If
                If m_FeatureType = McMeasurements.enumMMTypes.mmttBestFitArc Then
                    sfType = sfType Or McMMSubFeature.mcmmsfTypes.mcmmsfBestFit Or McMMSubFeature.mcmmsfTypes.mcmmsfAngle
                End If
                AddSubFeature(sfType, features, startIndex, sfFlags, measures)
            Case McMeasurements.enumMMTypes.mmttLine _
                , McMeasurements.enumMMTypes.mmttPointToPoint _
                , McMeasurements.enumMMTypes.mmttPolygonalLine
                ' The feature becomes a plain line permanently, while the name already made from
                ' the point-to-point prefix in Create stays. The last two points are removed only
                ' on first creation, so a rebuild removes nothing further.
                If m_FeatureType = McMeasurements.enumMMTypes.mmttPointToPoint Then
                    ' a point to point line becomes a plain line without its two pick points
                    m_FeatureType = McMeasurements.enumMMTypes.mmttLine
                    If m_mcPoints IsNot Nothing And Not m_bRebuild Then
                        m_mcPoints.RemoveFeature(m_mcPoints.Count - 1)
                        m_mcPoints.RemoveFeature(m_mcPoints.Count - 1)
                    End If
                End If
                features = m_mcLines
                measures = GetMeasures(m_mcLines)
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfLine
                If m_bBlob Then
                    AddBlobSubFeatures(features, measures, sfType, sfFlags, 0)
                Else
                    AddSubFeature(sfType, features, startIndex, sfFlags, measures)
                End If
            Case McMeasurements.enumMMTypes.mmttBestFitCircle
                sfFlags = &H201
                features = m_mcRegions
                measures = GetMeasures(m_mcRegions)
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfRegion Or McMMSubFeature.mcmmsfTypes.mcmmsfBestFit
                AddSubFeature(sfType, features, startIndex, sfFlags, measures)
            Case McMeasurements.enumMMTypes.mmttPolygon _
                , McMeasurements.enumMMTypes.mmttCircle _
                , McMeasurements.enumMMTypes.mmttEllipse _
                , McMeasurements.enumMMTypes.mmttRectangle
                features = m_mcRegions
                measures = GetMeasures(m_mcRegions)
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfRegion
                If m_bBlob Then
                    AddBlobSubFeatures(features, measures, sfType, sfFlags, 0)
                Else
                    AddSubFeature(sfType, features, startIndex, sfFlags, measures)
                End If
            Case McMeasurements.enumMMTypes.mmttManualTag
                features = m_mcPoints
                measures = GetMeasures(m_mcPoints)
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfPoint
                If m_bBlob Then
                    AddBlobSubFeatures(features, measures, sfType, sfFlags, 0)
                Else
                    AddSubFeature(sfType, features, startIndex, sfFlags, measures)
                End If
            Case McMeasurements.enumMMTypes.mmttAngle
                features = m_mcLines
                If Not m_bRebuild Then
                    m_mcPoints.RemoveFeature(m_mcPoints.Count - 1)
                    m_mcPoints.RemoveFeature(m_mcPoints.Count - 1)
                    m_mcPoints.RemoveFeature(m_mcPoints.Count - 1)
                End If
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfAngle
                sfFlags = McMMSubFeature.mcmmsfFlags.mcmmsffMain
                If m_bRebuild Then
                    startIndex = startIndex - 1
                End If
                features.SourceData(startIndex + 0) = " "
                Dim angleSf As McMMSubFeature = AddSubFeature(sfType, features, startIndex + 1, sfFlags, measures)
                sfFlags = &H301
                angleSf.AddDisplayObject(features, startIndex + 0, sfFlags)
                features.SourceData(startIndex + 0) = " "
                angleSf.Refresh()
            Case McMeasurements.enumMMTypes.mmttAngleBetweenLines
                features = m_mcLines
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfAngle
                sfFlags = &H201
                AddSubFeature(sfType, features, startIndex, sfFlags, measures)
            ' The three distance types read the lines container and create a single line
            ' subfeature at the start index.
            Case McMeasurements.enumMMTypes.mmttCenterDistance _
                , McMeasurements.enumMMTypes.mmttMinimumDistance _
                , McMeasurements.enumMMTypes.mmttMaximumDistance
                features = m_mcLines
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfLine
                sfFlags = &H201
                measures = GetMeasures(m_mcLines)
                AddSubFeature(sfType, features, startIndex, sfFlags, measures)
            ' Incremental distance goes through AddBlobSubFeatures from the start index, so a
            ' large result set can become a large blob drawn as a mask.
            Case McMeasurements.enumMMTypes.mmttIncrementalDistance
                features = m_mcLines
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfLine
                sfFlags = &H201
                measures = GetMeasures(m_mcLines)
                AddBlobSubFeatures(features, measures, sfType, sfFlags, startIndex)
            ' Point results of a derived measurement read the points container.
            Case McMeasurements.enumMMTypes.mmttFirstPoint _
                , McMeasurements.enumMMTypes.mmttLastPoint _
                , McMeasurements.enumMMTypes.mmttCentroidPoint
                features = m_mcPoints
                sfType = McMMSubFeature.mcmmsfTypes.mcmmsfPoint
                sfFlags = &H201
                measures = GetMeasures(m_mcPoints)
                AddSubFeature(sfType, features, startIndex, sfFlags, measures)
        End Select

        ' pick point features also get their points as subfeatures
        If m_FeatureType = McMeasurements.enumMMTypes.mmttBestFitLine Or _
            m_FeatureType = McMeasurements.enumMMTypes.mmttBestFitCircle Or _
            m_FeatureType = McMeasurements.enumMMTypes.mmttBestFitArc Or _
            m_FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine Then
            ' For the pick point types the picked points also become subfeatures. On first
            ' creation the range runs from the start point index to the container's last entry. On
            ' rebuild it comes from GetRangeForTheFeature over the points this feature already
            ' shows. Data-table updates are held off during the loop, and the points group is
            ' redrawn once afterwards.
            features = m_mcPoints
            If m_mcPoints IsNot Nothing AndAlso m_mcPoints.Count > 0 Then
                measures = GetMeasures(m_mcPoints)
            End If
            sfType = McMMSubFeature.mcmmsfTypes.mcmmsfPoint
            sfFlags = &H302
            lastIndex = features.Count - 1
            startIndex = m_mcStartPointFeatureIndex
            If m_bRebuild Then
                startIndex = GetRangeForTheFeature(m_mcPoints, nLength, False)
                lastIndex = startIndex + nLength
            End If
            Dim ignoreUpdate As Boolean = modGlobals.m_IgnoreDataTableUpdate
            modGlobals.m_IgnoreDataTableUpdate = True
            For i = startIndex To lastIndex
                AddSubFeature(sfType, features, i, sfFlags, measures)
            Next
            modGlobals.m_IgnoreDataTableUpdate = ignoreUpdate
            RefreshFeaturesDisplay(features, eFeatureGroupFlags.efgPoints, False, False)
        End If

        ' pitch: the first line is the main one, the rest are the pitch lines
        If m_FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine Then
            ' Pitch with line adds the first line of its range with flags &H201 and each following
            ' line with &H204, finding the range the same way as the point block above.
            features = m_mcLines
            If features IsNot Nothing Then
                measures = GetMeasures(m_mcLines)
            End If
            sfType = McMMSubFeature.mcmmsfTypes.mcmmsfLine
            sfFlags = &H201
            lastIndex = features.Count - 1
            startIndex = m_mcStartLineFeatureIndex
            If m_bRebuild Then
                startIndex = GetRangeForTheFeature(m_mcLines, nLength, False)
                lastIndex = startIndex + nLength
            End If
            AddSubFeature(sfType, features, startIndex, sfFlags, measures)
            sfFlags = &H204
            For i = startIndex + 1 To lastIndex
                AddSubFeature(sfType, features, i, sfFlags, measures)
            Next
        End If
        modGlogbals2.m_IgnoreSelectionChange = ignoreSelection
        On Error GoTo 0
        Exit Sub
' Any error is reported through the application and the saved selection-change setting is
' restored. Subfeatures added before the error stay in place.
Err_:
        g_pApp.ShowError("Error in procedure CreateSubFeatures of Class Module McMMFeature", Err)
        modGlogbals2.m_IgnoreSelectionChange = ignoreSelection
    End Sub

    ''' <summary>
    ''' Non-blobs share the parent's dictionary, so marking a container stale in one feature affects
    ''' every feature on the same containers. A blob gets its own dictionary, created on first use.
    ''' </summary>
    Private ReadOnly Property _DisplayObjectsColl() As Dictionary(Of McFeatures, McDisplayedObjects)
        Get
            If Not m_bBlob Then
                Return ParentMD.mainDisplayObjectsColl
            End If
            If __DisplayObjectsColl Is Nothing Then
                __DisplayObjectsColl = New Dictionary(Of McFeatures, McDisplayedObjects)
            End If
            Return __DisplayObjectsColl
        End Get
    End Property
    ''' <summary>
    ''' Results are cached per container. The first call stores the container's DisplayedObjects,
    ''' and later calls return that stored collection until FeatureDisplayedObjectsSetStale drops
    ''' it. A Nothing container gives Nothing.
    ''' </summary>
    Public Function FeatureDisplayedObjects(ByVal pFeatures As McFeatures) As McDisplayedObjects
        If pFeatures Is Nothing Then Return Nothing
        If _DisplayObjectsColl.ContainsKey(pFeatures) Then
            Return _DisplayObjectsColl(pFeatures)
        End If
        Dim dobs As McDisplayedObjects = pFeatures.DisplayedObjects
        _DisplayObjectsColl.Add(pFeatures, dobs)
        Return dobs
    End Function
    ''' <summary>
    ''' Removes the cached entry so the next FeatureDisplayedObjects call reads the container again.
    ''' Marking the regions container stale also drops the entry for the tracked holes.
    ''' </summary>
    Friend Sub FeatureDisplayedObjectsSetStale(ByVal pFeatures As McFeatures)
        If pFeatures Is Nothing Then Return
        If _DisplayObjectsColl.ContainsKey(pFeatures) Then
            _DisplayObjectsColl.Remove(pFeatures)
        End If
        If (pFeatures IsNot Nothing) AndAlso (pFeatures Is m_mcRegions) AndAlso (m_mcHoles IsNot Nothing) AndAlso (_DisplayObjectsColl.ContainsKey(m_mcHoles)) Then
            _DisplayObjectsColl.Remove(m_mcHoles)
        End If
    End Sub
    ''' <summary>
    ''' Only stores the values; omitted arguments reset to 0. Create reads them in IsValid and
    ''' CreateSubFeatures, so this must be called before Create for the indexes to apply.
    ''' </summary>
    Friend Sub SetStartIndex( _
        Optional ByVal PointFeatureIndex As Integer = 0 _
        , Optional ByVal LineFeatureIndex As Integer = 0 _
        , Optional ByVal RegionFeatureIndex As Integer = 0 _
        , Optional ByVal nP As Integer = 0 _
        , Optional ByVal nL As Integer = 0 _
        , Optional ByVal nR As Integer = 0)

        m_mcStartPointFeatureIndex = PointFeatureIndex
        m_mcStartLineFeatureIndex = LineFeatureIndex
        m_mcStartRegionFeatureIndex = RegionFeatureIndex
        m_mcNNewPoints = nP
        m_mcNNewLines = nL
        m_mcNNewRegions = nR

    End Sub
    ''' <summary>
    ''' Stores the containers, reads the region limit, names the feature and flags everything dirty.
    ''' It then creates subfeatures directly, or, when the containers do not yet hold enough
    ''' entries, runs Rebuild(False) to compute them. Returns the new key, or an empty string when
    ''' the feature is still invalid after the rebuild.
    ''' </summary>
    Friend Function Create( _
        ByVal mmType As McMeasurements.enumMMTypes _
        , ByVal vPoints As McPoints _
        , ByVal vLines As McLines _
        , ByVal vRegions As McRegions _
        , ByVal vData As Object _
        , ByVal Parent As McMMData _
        , Optional ByVal bBlob As Boolean = False) As String
        Dim MDParent As McMMData
        m_FeatureType = mmType
        m_mcPoints = vPoints
        m_mcRegions = vRegions
        m_mcLines = vLines

        ' check to see if the active mask required special setup
        If m_mcRegions IsNot Nothing Then
            ' Holes are tracked only when both the regions and their holes fit under the limit.
            ' Any exception from these container calls is swallowed, and holes then stay
            ' untracked.
            Try
                m_mcRegions.SetFromMaskMethod = mcSetFromMaskMethod.mcsfmSetFeatures
                m_LargeBlobLimit = m_mcRegions.SourceFlags(Type.Missing, mcSourceFlagsType.mcsfPropertyCurrentValue)

                If (m_mcRegions.Count <= m_LargeBlobLimit) AndAlso (m_mcRegions.Holes IsNot Nothing) AndAlso _
                (m_mcRegions.Holes.Count <= m_LargeBlobLimit) Then m_mcHoles = m_mcRegions.Holes
            Catch ex As Exception
            End Try
        End If


        m_ToolData = vData
        m_bBlob = bBlob
        m_Key = GenerateMMKey()
        ' Without an explicit parent, the name comes from the McMMData that GetMD returns.
        If Parent Is Nothing Then
            MDParent = GetMD(Nothing, True)
        Else
            MDParent = Parent
        End If
        If Not MDParent Is Nothing Then
            m_Name = MDParent.CreateUniqueName(GetPrefix())
        End If
        SetProperties()
        Create = m_Key

        ' when creating new subfeature make sure everything is flagged dirty to actually 
        ' create all subfeatures
        m_DirtyFeatureFlags = McMMData.enumSFDirtyFlags.sfdfAll

        ' Blobs use their own cache, so only the shared cache of a non-blob is invalidated here
        ' for each of its containers.
        If Not IsBlob() Then
            ' make sure the cached display objects are no longer valid when (re)creating 
            ' as only one subfeature is created cleared on this first level (sub-sub go as cc chain)
            FeatureDisplayedObjectsSetStale(m_mcPoints)
            FeatureDisplayedObjectsSetStale(m_mcLines)
            FeatureDisplayedObjectsSetStale(m_mcRegions)
        End If

        If Not IsValid() Then
            Rebuild(False)
            If Not IsValid() Then Create = ""
        Else
            CreateSubFeatures()
            LockFeatures()
        End If

    End Function
    ''' <summary>
    ''' When several containers exist the last assignment wins, so regions take precedence over
    ''' lines and lines over points. Errors are reported and Nothing is returned.
    ''' </summary>
    Friend Function GetOverlay() As McGraphOverlay
        On Error GoTo Err_
        GetOverlay = Nothing
        If Not m_mcPoints Is Nothing Then GetOverlay = m_mcPoints.DisplayOverlays.MasterGraphOverlay
        If Not m_mcLines Is Nothing Then GetOverlay = m_mcLines.DisplayOverlays.MasterGraphOverlay
        If Not m_mcRegions Is Nothing Then GetOverlay = m_mcRegions.DisplayOverlays.MasterGraphOverlay
        On Error GoTo 0
        Exit Function
Err_:
        g_pApp.ShowError("Error in procedure GetOverlay of Class Module McMMFeature", Err)
    End Function
    ''' <summary>
    ''' The three temporaries are created together, and only when the points argument is Nothing.
    ''' Rebuild passes Nothing locals and resets them after their data has been handed back.
    ''' </summary>
    Private Sub CreateLocalContainers( _
        ByRef resPoints As McPoints _
        , ByRef resLines As McLines _
        , ByRef resRegions As McRegions)
        On Error GoTo Err_
        If resPoints Is Nothing Then
            resPoints = g_pApp.CreateOperator("McPoints", m_MDParent.Image, "")
            resLines = g_pApp.CreateOperator("McLines", m_MDParent.Image, "")
            resRegions = g_pApp.CreateOperator("McRegions", m_MDParent.Image, "")
        End If
        On Error GoTo 0
        Exit Sub
Err_:
        g_pApp.ShowError("Error in procedure CreateLocalContainers of Class Module McMMFeature", Err)
    End Sub
    ''' <summary>
    ''' Links each selected subfeature as a parent and registers this feature as its child, then
    ''' names the feature, chooses containers and computes through Rebuild(False). Incremental
    ''' distance gets its own blob containers, whose lines are shown on the parent's overlay. Other
    ''' types use the parent's shared containers, with start indexes at their current counts so new
    ''' results follow the existing entries. An empty selection returns an empty string before
    ''' anything changes.
    ''' </summary>
    Friend Function CreateDerived( _
        ByVal mmType As McMeasurements.enumMMTypes _
        , ByVal SelElements As McMMData.CollectionSf) As String
        Dim Object1 As McMMFeature
        Dim subfeature As McMMSubFeature
        Dim MDParent As McMMData
        If SelElements.Count < 1 Then Return ""
        ' new feature's change make sure everything is flagged dirty to actually 
        ' create all subfeatures
        m_FeatureType = mmType
        m_DirtyFeatureFlags = McMMData.enumSFDirtyFlags.sfdfAll

        'dereference parents
        For Each subfeature In SelElements
            Object1 = subfeature.Parent
            m_Parents.Add(subfeature)
            With subfeature
                .AddChild(Me)
            End With
        Next
        m_Key = GenerateMMKey()
        MDParent = GetMD(Nothing, True)
        If Not MDParent Is Nothing Then
            m_Name = MDParent.CreateUniqueName(GetPrefix())
        End If
        ' Master will add the pickpoint subfeatures while the derived features are different classes
        ' derived will merely add the subfeatures of the base calculated feature, after creating the
        ' corresponding calculation
        If mmType = McMeasurements.enumMMTypes.mmttIncrementalDistance Then
            m_bBlob = True
            CreateLocalContainers(m_mcPoints, m_mcLines, m_mcRegions)
            m_mcLines.DisplayOverlays.Add(ParentMD.Overlay)
            m_mcLines.DisplayOverlays.MasterGraphOverlay = ParentMD.Overlay
            m_mcLines.AutoDisplay = True
            m_mcStartLineFeatureIndex = m_mcLines.Count
        Else
            m_mcPoints = m_MDParent.PointFeatures
            m_mcLines = m_MDParent.LineFeatures
            m_mcRegions = m_MDParent.RegionFeatures
            m_mcStartPointFeatureIndex = m_mcPoints.Count
            m_mcStartLineFeatureIndex = m_mcLines.Count
            m_mcStartRegionFeatureIndex = m_mcRegions.Count
        End If
        SetProperties()
        Rebuild(False)
        ' An incremental distance that produced no lines, or a feature still invalid after the
        ' rebuild, returns an empty string.
        If (mmType = McMeasurements.enumMMTypes.mmttIncrementalDistance) AndAlso (m_mcLines.Count = 0) Then Return ""

        If Not IsValid() Then Return ""
        Return m_Key
    End Function
    ''' <summary>
    ''' Localized display name per type. Types not listed, including incremental distance, give an
    ''' empty string.
    ''' </summary>
    Public Function GetTypeName() As String
        Dim TypeName As String
        TypeName = ""
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttLine
                TypeName = My.Resources.Line
            Case McMeasurements.enumMMTypes.mmttPointToPoint
                TypeName = My.Resources.PointToPointLine
            Case McMeasurements.enumMMTypes.mmttPolygonalLine
                TypeName = My.Resources.PolygonalLine
            Case McMeasurements.enumMMTypes.mmttPolygon
                TypeName = My.Resources.Polygon
            Case McMeasurements.enumMMTypes.mmttCircle
                TypeName = My.Resources.Circle
            Case McMeasurements.enumMMTypes.mmttEllipse
                TypeName = My.Resources.Ellipse
            Case McMeasurements.enumMMTypes.mmttRectangle
                TypeName = My.Resources.Rectangle
            Case McMeasurements.enumMMTypes.mmttBestFitCircle
                TypeName = My.Resources.BestFitCircle
            Case McMeasurements.enumMMTypes.mmttBestFitArc
                TypeName = My.Resources.BestFitArc
            Case McMeasurements.enumMMTypes.mmttPitchWithLine
                TypeName = My.Resources.PitchWithLine
            Case McMeasurements.enumMMTypes.mmttAngle
                TypeName = My.Resources.Angle
            Case McMeasurements.enumMMTypes.mmttAngleBetweenLines
                TypeName = My.Resources.AngleBetweenLines
            Case McMeasurements.enumMMTypes.mmttCenterDistance
                TypeName = My.Resources.DistanceBetweenCenters
            Case McMeasurements.enumMMTypes.mmttMinimumDistance
                TypeName = My.Resources.MinimumDistance
            Case McMeasurements.enumMMTypes.mmttMaximumDistance
                TypeName = My.Resources.MaximumDistance
            Case McMeasurements.enumMMTypes.mmttFirstPoint
                TypeName = My.Resources.FirstObjectPoint
            Case McMeasurements.enumMMTypes.mmttLastPoint
                TypeName = My.Resources.LastObjectPoint
            Case McMeasurements.enumMMTypes.mmttCentroidPoint
                TypeName = My.Resources.CenterObjectPoint
            Case McMeasurements.enumMMTypes.mmttManualTag
                TypeName = My.Resources.ManualTag
            Case McMeasurements.enumMMTypes.mmttBestFitLine
                TypeName = My.Resources.BestFitLine

        End Select
        GetTypeName = TypeName
    End Function
    ''' <summary>
    ''' Letters passed to the parent's CreateUniqueName when the feature is named. Types not listed
    ''' give an empty prefix.
    ''' </summary>
    Public Function GetPrefix() As String
        Dim Prefix As String
        Prefix = ""
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttLine
                Prefix = "L"
            Case McMeasurements.enumMMTypes.mmttPointToPoint
                Prefix = "PPL"
            Case McMeasurements.enumMMTypes.mmttPolygonalLine
                Prefix = "PL"
            Case McMeasurements.enumMMTypes.mmttPolygon
                Prefix = "P"
            Case McMeasurements.enumMMTypes.mmttCircle
                Prefix = "C"
            Case McMeasurements.enumMMTypes.mmttEllipse
                Prefix = "E"
            Case McMeasurements.enumMMTypes.mmttRectangle
                Prefix = "R"
            Case McMeasurements.enumMMTypes.mmttBestFitCircle
                Prefix = "BFC"
            Case McMeasurements.enumMMTypes.mmttBestFitArc
                Prefix = "BFA"
            Case McMeasurements.enumMMTypes.mmttPitchWithLine
                Prefix = "PWL"
            Case McMeasurements.enumMMTypes.mmttAngle
                Prefix = "AN"
            Case McMeasurements.enumMMTypes.mmttAngleBetweenLines
                Prefix = "AB"
            Case McMeasurements.enumMMTypes.mmttCenterDistance
                Prefix = "CCD"
            Case McMeasurements.enumMMTypes.mmttIncrementalDistance
                Prefix = "G"
            Case McMeasurements.enumMMTypes.mmttMinimumDistance
                Prefix = "MND"
            Case McMeasurements.enumMMTypes.mmttMaximumDistance
                Prefix = "MXD"
            Case McMeasurements.enumMMTypes.mmttFirstPoint
                Prefix = "FPT"
            Case McMeasurements.enumMMTypes.mmttLastPoint
                Prefix = "LPT"
            Case McMeasurements.enumMMTypes.mmttCentroidPoint
                Prefix = "CPT"
            Case McMeasurements.enumMMTypes.mmttManualTag
                Prefix = "T"
            Case McMeasurements.enumMMTypes.mmttBestFitLine
                Prefix = "BFL"

        End Select
        GetPrefix = Prefix

    End Function

    ''' <summary>
    ''' Flags accumulate with Or until Refresh clears them. Unless the feature is a large blob, the
    ''' same flags go to every subfeature. A display flag additionally marks every container group
    ''' dirty through SetDirtyFlagToAllFeatures.
    ''' </summary>
    Friend Sub SetDirtyFeature( _
            Optional ByVal eFlags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfAll _
            , Optional ByVal bSetToChildren As Boolean = True)
        m_DirtyFeatureFlags = m_DirtyFeatureFlags Or eFlags

        ' apply to the subfeatures; no need to go further down for a large blob
        ' (its sub-subfeatures are not added automatically, therefore no dynamic operations on them are possible)
        If bSetToChildren AndAlso Not m_LargeBlob Then
            Dim Sf As McMMSubFeature
            For Each Sf In m_SubFeatures
                Sf.SetDirtySubFeature(eFlags)
            Next
        End If

        ' now make sure the parent display knows that any displayed feature changes are in order 
        If (eFlags And McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay) Then SetDirtyFlagToAllFeatures()

    End Sub
    ''' <summary>
    ''' For non-blobs the flags live on the parent, so clearing a group after one feature's redraw
    ''' clears it for every feature of that parent.
    ''' </summary>
    Private Property FeaturesOptionFlags() As eFeatureGroupFlags
        'use the local options flag if this is a large blob (it pertains to all of its subfeatures)
        ' otherwise use the set of flags in the main measurements to propagate to all other subfeatures
        Get
            If IsBlob() Then
                Return m_OptionsFlag
            Else
                Return ParentMD.FeaturesOptionFlags
            End If
        End Get
        Set(ByVal Value As eFeatureGroupFlags)
            If IsBlob() Then
                m_OptionsFlag = Value
            Else
                ParentMD.FeaturesOptionFlags = Value
            End If
        End Set
    End Property
    Friend Sub SetDirtyFlagToAllFeatures()
        FeaturesOptionFlags = eFeatureGroupFlags.efgAll
    End Sub
    ''' <summary>
    ''' Example: starting from efgAll (31), resetting efgLines (2) leaves 29, so only lines count as
    ''' clean.
    ''' </summary>
    Private Sub ResetDirtyFlagsOnFeatures(ByVal FeatureGroup As eFeatureGroupFlags)
        FeaturesOptionFlags = FeaturesOptionFlags And Not (FeatureGroup)
    End Sub
    ''' <summary>
    ''' Any shared bit gives True once the Integer result is converted to Boolean.
    ''' </summary>
    Private Function IsFeaturesFlagDirty(ByVal FeatureGroup As eFeatureGroupFlags) As Boolean
        ' this flags gets set for all features when a new feature is added, 
        ' resetting view (since all overlays are reset to empty before adding the new subfeatures)
        ' string changes (requiring re-dispay) and so on - by default when this flag is set it is set for
        ' all features and refresh updates all of them without check as it is checked once here
        Return (FeaturesOptionFlags And FeatureGroup)

    End Function

    ''' <summary>
    ''' Collects each display object's UserData in order and clears it. It is paired with
    ''' WriteDisplayObjectTags around recreating the displayed objects so subfeature links survive.
    ''' </summary>
    Private Function ReadDisplayObjectTags(ByVal dobs As McDisplayedObjects) As McMMData.CollectionSf
        Dim dsColl As New McMMData.CollectionSf
        For Each dob As McGraphObj In dobs
            dsColl.Add(dob.UserData)
            dob.UserData = Nothing
        Next
        Return dsColl
    End Function
    ''' <summary>
    ''' Puts the saved subfeatures back by position, so the recreated collection must list its
    ''' objects in the same order and hold no more objects than were saved.
    ''' </summary>
    Private Sub WriteDisplayObjectTags(ByVal dobs As McDisplayedObjects, ByVal sfColl As McMMData.CollectionSf)
        Dim dsIndx As Integer, dob As McGraphObj, sf As McMMSubFeature
        dsIndx = 0
        For Each dob In dobs
            sf = sfColl.Item(dsIndx)
            dob.UserData = sf
            dsIndx = dsIndx + 1
        Next
    End Sub
    ''' <summary>
    ''' Redraws one container's displayed objects from the options. It returns early when not forced
    ''' and neither the group flag nor the feature's own dirty flags are set, and also when the
    ''' container is empty. The display part runs for display, border or point-shape flags, and the
    ''' label part for label flags. The group bit is cleared at the end, but m_DirtyFeatureFlags is
    ''' left for Refresh so the other groups still see it. Overlay-change handling is held off and
    ''' restored on errors too.
    ''' </summary>
    Friend Sub RefreshFeaturesDisplay(ByVal feat As McFeatures, ByVal FeatureGroup As eFeatureGroupFlags, Optional ByVal bForceRefresh As Boolean = False, Optional ByVal bHoles As Boolean = False)
        If feat Is Nothing Then Return
        If Not bForceRefresh AndAlso Not IsFeaturesFlagDirty(FeatureGroup) AndAlso m_DirtyFeatureFlags = McMMData.enumSFDirtyFlags.sfdfNone Then
            Exit Sub
        End If


        ' no features - no point of updating
        If feat.Count = 0 Then Exit Sub


        ' shorten the time of refershing on unnecessary changes
        ' no need to re-do the below except if properties change
        Dim bGroupConsistent As Boolean
        Dim sFirstLabel As String
        Dim labelFont As stdole.Font
        Dim useClass As Boolean
        Dim dobs As McDisplayedObjects
        Dim lDObs As Integer
        Dim LineWidth As mcGraphObjBorderStyle
        Dim SolidLo As Boolean
        Dim Solid As Boolean
        Try

            bGroupConsistent = True
            modGlobals.m_IgnoreOverlayChange = True

            ' add a lot of performance filter as most of the displaying stuff is not necessary at the moment
            ' this is lengthy otherwise
            sFirstLabel = ""


            ' Work happens only while this feature has dirty flags. A call that got past the first
            ' check only through the group flag just clears that flag.
            If m_DirtyFeatureFlags <> McMMData.enumSFDirtyFlags.sfdfNone Then
                dobs = Nothing
                ' For holes the displayed objects come from the holes themselves not the regions
                ' otherwise the filled/unfilled condition will have instant effect on the holes
                If bHoles Then
                    dobs = FeatureDisplayedObjects(feat)
                Else
                    dobs = FeatureDisplayedObjects(feat)

                End If
                bGroupConsistent = True

                lDObs = -1
                'now that we have the displayed objects collection instantiated let's do some settings on it
                If m_DirtyFeatureFlags And ( _
                    McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay Or McMMData.enumSFDirtyFlags.sfdfFeatureBorderStyle _
                    Or McMMData.enumSFDirtyFlags.sfdfFeatureBorderWidth Or McMMData.enumSFDirtyFlags.sfdfFeaturePointShape) Then

                    ' Holes filled or unfilled symbology is set at the regions feature level (holes are calculated after filling)
                    If Not bHoles Then
                        ' Class-based fill handling applies only to region containers within the
                        ' large blob limit. Larger region containers, lines and points just get
                        ' solid or clear fill.
                        useClass = (Not (feat.Type And mcFeaturesType.mcRegions) = 0) AndAlso (feat.Count <= m_LargeBlobLimit)
                        If useClass Then
                            'the options flag for filled/unfilled vs. outline is at the two feature levels main Regions AND Holes
                            'check if the main regions feature is filled (follows the dominant Options.filledOutlines profile)
                            ' if the main feature is unfilled all holes feature must be unfilled
                            SolidLo = (feat.OptionFlags(mcOptionFlags.mcfRegions_FillHoles) = mcOptionFlags.mcfRegions_FillHoles)
                            Solid = m_Options.FilledOutlines
                            ' Morphology bug will not allow for unfilling holes as long as filling holes is still the only machinery in place
                            If (Solid = False) AndAlso (m_mcHoles Is Nothing) Then
                                Solid = True
                            End If

                            ' Toggling fill-holes makes the container recreate its display
                            ' objects. The subfeature links and the common style are therefore
                            ' saved first, the caches dropped and read again, and both restored.
                            ' Unfilling also starts tracking the container's holes with auto
                            ' display. The label flag is set so the label part below reapplies to
                            ' the new objects, and LockFeatures locks them again.
                            If Not SolidLo = Solid Then
                                'Solid and just Outlined regions do have regions feature with holes also unfilled/filled respectively
                                'changing the fill/outline property (hence fill/unfill holes) requires deleting and recreating the holes for displayed objects
                                FeatureDisplayedObjectsSetStale(m_mcHoles)

                                Dim ds As McMMData.CollectionSf = ReadDisplayObjectTags(dobs)


                                ' The style is read from the first object only when objects were
                                ' tagged. Otherwise 0 is kept.
                                Dim colorDisplProp As McGraphObjStyle = 0
                                If ds.Count > 0 Then
                                    colorDisplProp = dobs(0).Style(-1)
                                End If


                                If Solid Then
                                    feat.OptionFlags(mcOptionFlags.mcfRegions_FillHoles) = mcOptionFlags.mcfRegions_FillHoles
                                Else
                                    feat.OptionFlags(mcOptionFlags.mcfRegions_FillHoles) = 0 'turn off automatic filling of holes
                                    ' set to hide holes and recreate the holes (fill the gap between inner contour (hole profile)
                                    ' and the outer ring
                                    'in other words holes should disappear right after their creation when regions become unfilled

                                    dobs.SetFillStyle(mcGraphObjFillStyle.mcgofsClear) ' hide the holes feature
                                    m_mcHoles = feat.Holes
                                    m_mcHoles.AutoDisplay = True
                                End If
                                FeatureDisplayedObjectsSetStale(feat)
                                dobs = FeatureDisplayedObjects(feat)

                                WriteDisplayObjectTags(dobs, ds)

                                ' bring back the color and line width properties preserved
                                dobs.SetStyle(-1, colorDisplProp)
                                LockFeatures()
                                m_DirtyFeatureFlags = m_DirtyFeatureFlags Or McMMData.enumSFDirtyFlags.sfdfLabelProperties

                            End If

                        Else
                            ' no change in filled holes for large blobs the fill/unfill should show for all vs. class
                            dobs.SetFillStyle(IIf(m_Options.FilledOutlines, mcGraphObjFillStyle.mcgofsSolid, mcGraphObjFillStyle.mcgofsClear))
                        End If

                    Else
                        ' For the holes group the fill is semi-transparent when outlines are
                        ' filled and clear otherwise. Hole colors are set during the regions pass,
                        ' not here.
                        dobs.SetFillStyle(IIf(m_Options.FilledOutlines, mcGraphObjFillStyle.mcgofsSemiTransparent, mcGraphObjFillStyle.mcgofsClear))
                    End If

                    ' LineWidth holds a border style here: the line style option minus one. For
                    ' the holes group, hole processing is switched off in the container and the
                    ' border is solid or dashed according to the line style option.
                    LineWidth = m_Options.LineStyle - 1
                    SolidLo = (FeatureGroup = eFeatureGroupFlags.efgHoles)
                    If SolidLo Then
                        feat.OptionFlags(mcOptionFlags.mcfDontProcessHoles) = mcOptionFlags.mcfDontProcessHoles
                        Solid = (m_Options.LineStyle = McMMOptions.mcmmlsTypes.mcmmlsSolid)

                        LineWidth = IIf(Solid, mcGraphObjBorderStyle.mcgobsSolid, mcGraphObjBorderStyle.mcgobsDashed)
                        dobs.SetStyle(mcGraphObjStyle.mcgosBorderStyle, 0)
                    End If

                    dobs.SetBorderStyle(LineWidth)
                    dobs.SetBorderWidth(m_Options.LineWidth)

                    ' Objects of every group except holes are moved to layer 1.
                    If Not SolidLo Then
                        For Each go As IMcGraphObj2 In dobs
                            If Not go Is Nothing Then go.Layer = 1
                        Next go
                    End If

                    If Not bHoles Then
                        ' With a single class, the active class is used. With more, a large blob
                        ' takes its first subfeature's class, and other features scan their shown
                        ' subfeatures; the first differing class marks the group inconsistent and
                        ' jumps past the scan. Example: shown classes 2, 2 color the whole
                        ' collection with class 2, while 2, 3 color each subfeature by its own
                        ' class. No shown subfeature leaves -1, which becomes the active class.
                        If m_Options.Classes.Items.Count > 1 Then
                            ' select one class for all subfeatures displayed if more than one class exists
                            ' for simplicity show the class of the first subfeature subsequent subfeaturess colors must match to make it easy
                            ' otherwise each subfeature shows the color of its own class
                            If IsLargeBlob Then
                                lDObs = SubFeature(0).SfClass
                            Else
                                For Each gobj As IMcGraphObj In dobs
                                    Dim sfc2 As McMMSubFeature = SubFeatureFromDisplObj(gobj)
                                    If (sfc2 IsNot Nothing) AndAlso (sfc2.SfClass <> lDObs) AndAlso sfc2.Show Then
                                        If (lDObs < 0) Then
                                            lDObs = sfc2.SfClass
                                        Else
                                            bGroupConsistent = False
                                            GoTo ShowNegative
                                        End If
                                    End If
                                Next

                            End If
                        End If
ShowNegative:
                        If lDObs = -1 Then lDObs = m_Options.ActiveClass
                        ' only change the displayed color of the displayed objects collection if 
                        ' all the displayed subfeatures use the same class
                        ' for calculated parent features all sub-subfeatures use the same class
                        ' as the class is set at the calculated master feature
                        If bGroupConsistent Then
                            ' For a consistent group, line and fill colors are set across the
                            ' collection. Unfilled regions pass the color on to the holes
                            ' collection, and filled regions get the options opacity instead. The
                            ' mask palette and point shape take the same class.
                            dobs.SetColors(ColorTranslator.ToOle(m_Options.Classes(lDObs).LineColor), mcDisplayedObjectsSetColorsFlags.mcdobsLines Or mcDisplayedObjectsSetColorsFlags.mcdobsFill)
                            ' Holes color can only be set thru the regions feature holes show their color as same as region
                            ' that holds them when region subfeature comes
                            If (Not m_Options.FilledOutlines) AndAlso (feat Is m_mcRegions) AndAlso (m_mcHoles IsNot Nothing) Then
                                FeatureDisplayedObjects(m_mcHoles).SetColors(ColorTranslator.ToOle(m_Options.Classes(lDObs).LineColor), mcDisplayedObjectsSetColorsFlags.mcdobsLines Or mcDisplayedObjectsSetColorsFlags.mcdobsFill)
                            ElseIf (m_Options.FilledOutlines) AndAlso (feat Is m_mcRegions) Then
                                Dim OpacityVal As Integer
                                OpacityVal = IIf(m_Options.FilledOutlines, m_Options.FilledOutlinesOpacity, 100)
                                For Each gobj As McGraphObj In dobs
                                    If gobj IsNot Nothing Then
                                        gobj.Opacity = OpacityVal
                                    End If
                                Next
                            End If


                            'color palette for image mask (black/white is fixed point is defined by class color
                            SetMaskColor(ColorTranslator.ToOle(m_Options.Classes(lDObs).LineColor))
                            dobs.SetPointShape(PointShapeEnums(m_Options.Classes(lDObs).PointShape))

                        Else ' subfeatures of different classes
                            'for master pick point subfeatures must use sub-subfeature's class to handle pick point 
                            'feature
                            ' this code handles both change of class of current subfeature (say PickPoints feature) 
                            'or when the subfeature name changes (class name changes) and a new class with given color is added
                            For Each gobj As IMcGraphObj In dobs
                                ' Each shown subfeature takes its own class color and point shape.
                                ' Subfeatures not shown are left as they are.
                                Dim sfc2 As McMMSubFeature = SubFeatureFromDisplObj(gobj)
                                If (sfc2 IsNot Nothing) AndAlso sfc2.Show Then
                                    sfc2.SetColor(ColorTranslator.ToOle(m_Options.Classes(sfc2.SfClass).LineColor))
                                    sfc2.SetPointShape(m_Options.Classes(sfc2.SfClass).PointShape)
                                End If
                            Next
                        End If

                        ' Tick marks apply to the point end. Arrow styles set start and end
                        ' separately, clearing the start for single arrows. Any other value
                        ' removes line endings.
                        Select Case m_Options.LineEndsStyle
                            Case McMMOptions.mcmmlesTypes.mcmmlesSmallTickMarks
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgowePointEnd, mcGraphObjLineEnding.mcgolSmallTickMarks)
                            Case McMMOptions.mcmmlesTypes.mcmmlesLargeTickMarks
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgowePointEnd, mcGraphObjLineEnding.mcgolLargeTickMarks)
                            Case McMMOptions.mcmmlesTypes.mcmmlesSmallArrow
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweStartEnd, mcGraphObjLineEnding.mcgolNoLineEnding)
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweEndEnd, mcGraphObjLineEnding.mcgolSmallArrow)
                            Case McMMOptions.mcmmlesTypes.mcmmlesLargeArrow
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweStartEnd, mcGraphObjLineEnding.mcgolNoLineEnding)
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweEndEnd, mcGraphObjLineEnding.mcgolLargeArrow)
                            Case McMMOptions.mcmmlesTypes.mcmmlesSmallArrows
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweStartEnd, mcGraphObjLineEnding.mcgolSmallArrow)
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweEndEnd, mcGraphObjLineEnding.mcgolSmallArrow)
                            Case McMMOptions.mcmmlesTypes.mcmmlesLargeArrows
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweStartEnd, mcGraphObjLineEnding.mcgolLargeArrow)
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgoweEndEnd, mcGraphObjLineEnding.mcgolLargeArrow)
                            Case McMMOptions.mcmmlesTypes.mcmmlesHugeTickMarks
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgowePointEnd, CrossBars.GetScaledCrossBarEnding)
                            Case Else
                                dobs.SetLineEnding(mcGraphObjWhichEnd.mcgowePointEnd, mcGraphObjLineEnding.mcgolNoLineEnding)
                        End Select
                    End If

                End If
                'Label settings should be set also by pick point but not so for label attributes (color) and position
                ' all of these attributes are synchronized via master  feature 

                With dobs
                    If Not bHoles Then
                        ' only apply the label properties (color/shape) change to displayed objects
                        ' if the label settings change. If nothing changes dont mess with the labels

                        If m_DirtyFeatureFlags And (McMMData.enumSFDirtyFlags.sfdfLabelProperties Or McMMData.enumSFDirtyFlags.sfdfLabelType _
                               Or McMMData.enumSFDirtyFlags.sfdfLabelPosition Or McMMData.enumSFDirtyFlags.sfdfLabelText) Then
                            Dim mcSetLabelFlags As mcSetLabelTextFlags
                            'first set all the sub-properties of setting the label 
                            ' if label position is determined by sub-subfeature (typically for lines and angles)
                            ' or the label position is chosen from the option list just do that here

                            Select Case m_Options.LabelPosition
                                Case McMMOptions.mcmmlpTypes.mcmmlpCenter
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtCenter
                                Case McMMOptions.mcmmlpTypes.mcmmlpTopleft
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtTLHBearingAtNW Or mcSetLabelTextFlags.mcsltPositionAtTLH Or mcSetLabelTextFlags.mcsltPositionAtTopLeft
                                Case McMMOptions.mcmmlpTypes.mcmmlpTopright
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtTRHBearingAtNE Or mcSetLabelTextFlags.mcsltPositionAtTRH Or mcSetLabelTextFlags.mcsltPositionAtTopRight
                                Case McMMOptions.mcmmlpTypes.mcmmlpBtmleft
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtBLHBearingAtSW Or mcSetLabelTextFlags.mcsltPositionAtBLH Or mcSetLabelTextFlags.mcsltPositionAtBottomLeft
                                Case McMMOptions.mcmmlpTypes.mcmmlpBtmright
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtBRHBearingAtSE Or mcSetLabelTextFlags.mcsltPositionAtBRH Or mcSetLabelTextFlags.mcsltPositionAtBottomRight
                                Case McMMOptions.mcmmlpTypes.mcmmlpLinebgn
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtStartPoint
                                Case McMMOptions.mcmmlpTypes.mcmmlpLineend
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtEndPoint
                                Case McMMOptions.mcmmlpTypes.mcmmlpTopleftOutside
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtNW
                                Case McMMOptions.mcmmlpTypes.mcmmlpToprightOutside
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtNE
                                Case McMMOptions.mcmmlpTypes.mcmmlpBtmleftOutside
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtSW
                                Case McMMOptions.mcmmlpTypes.mcmmlpBtmrightOutside
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionAtSE
                                Case McMMOptions.mcmmlpTypes.mcmmlpLinebgnOutside
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionPerpendicularlyAtStartPoint
                                Case McMMOptions.mcmmlpTypes.mcmmlpLineendOutside
                                    mcSetLabelFlags = mcSetLabelTextFlags.mcsltPositionPerpendicularlyAtEndPoint
                            End Select
                            Try
                                labelFont = feat.AutoDisplayOverlay.Template("McGraphObjText", 0).Font
                                labelFont.Name = m_Options.FontName
                                labelFont.Size = m_Options.TextSize
                                labelFont.Bold = m_Options.FontBold
                                labelFont.Italic = m_Options.FontItalic
                                labelFont.Underline = m_Options.FontUnderline

                                ' Large blobs and label type none get no labels. Otherwise "%s" is
                                ' passed with mcsltSourcePropertyName. The label color is the
                                ' options text color or, with class colors and a consistent group,
                                ' the class color; an inconsistent group keeps its label colors.
                                If m_LargeBlob OrElse m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNone Then
                                    dobs.SetLabelText("", mcSetLabelTextFlags.mcsltNoLabel, -1)
                                Else
                                    dobs.SetLabelText("%s", mcSetLabelTextFlags.mcsltShowLabel Or mcSetLabelTextFlags.mcsltSourcePropertyName Or mcSetLabelFlags, -1, labelFont)

                                    If Not m_Options.LabelClassColor Then dobs.SetColors(ColorTranslator.ToOle(m_Options.TextColor), mcDisplayedObjectsSetColorsFlags.mcdobsLabels)
                                End If
                                If m_Options.LabelClassColor Then
                                    If bGroupConsistent Then
                                        dobs.SetColors(ColorTranslator.ToOle(m_Options.Classes(lDObs).LineColor), mcDisplayedObjectsSetColorsFlags.mcdobsLabels)
                                    End If
                                End If

                                For Each gobj As McGraphObj In dobs
                                    If (gobj IsNot Nothing) AndAlso (gobj.LabelObject IsNot Nothing) Then
                                        SetLabelShadow(gobj.LabelObject, m_Options)
                                    End If
                                Next


                            Catch ex As Exception
                                ' A label failure is reported, and the method still goes on to
                                ' clear the group flag.
                                g_pApp.ShowError("SetLabelText error", ex)
                            End Try
                        End If

                    End If

                End With


            End If


            ' Clears only this group's bit. m_DirtyFeatureFlags stays set for the remaining
            ' groups.
            ResetDirtyFlagsOnFeatures(FeatureGroup)

            modGlobals.m_IgnoreOverlayChange = False

        Catch ex As Exception
            g_pApp.ShowError("Error in procedure RefreshFeaturesDisplay of Class Module McMMFeature", ex)
            modGlobals.m_IgnoreOverlayChange = False
        End Try

    End Sub
    ''' <summary>
    ''' Refreshes each subfeature unless the feature is a large blob, then optionally redraws the
    ''' containers. The dirty flags are cleared only after that, since RefreshFeaturesDisplay tests
    ''' them for each group.
    ''' </summary>
    Public Sub Refresh(Optional ByVal bRefreshContainers As Boolean = True)
        ' no subfeatures for large blob posible so this would be redundant together with rrefreshing containers
        If Not m_LargeBlob Then
            For Each Sf As McMMSubFeature In m_SubFeatures
                Sf.RefreshSubFeature(False)
            Next
        End If

        ' also refresh displayed objects
        ' in the absence of subfeatures (large blob)
        If bRefreshContainers Then RefreshContainers()

        ' reset the dirty flags
        m_DirtyFeatureFlags = McMMData.enumSFDirtyFlags.sfdfNone
    End Sub
    ''' <summary>
    ''' Order is points, lines, regions, holes. Holes go last with bHoles True, after the regions
    ''' pass may have replaced m_mcHoles.
    ''' </summary>
    Friend Sub RefreshContainers()
        'features only will force checking the lists of the references of the monitored features
        'this is only done once and upon reset of the feature (upon change)
        RefreshFeaturesDisplay(m_mcPoints, eFeatureGroupFlags.efgPoints)
        RefreshFeaturesDisplay(m_mcLines, eFeatureGroupFlags.efgLines)
        RefreshFeaturesDisplay(m_mcRegions, eFeatureGroupFlags.efgRegions)
        RefreshFeaturesDisplay(m_mcHoles, eFeatureGroupFlags.efgHoles, , True)

    End Sub


    ''' <summary>
    ''' Compares by reference, so Nothing on both sides counts as the same. Holes are not compared.
    ''' </summary>
    Friend Function HaveSameContainers(ByVal tf As McMMFeature) As Boolean
        'dereference to the features containers

        'if one is missing return false
        If tf Is Nothing Then Return False
        If Not (m_mcPoints Is tf.m_mcPoints) OrElse Not (m_mcLines Is tf.m_mcLines) OrElse _
        Not (m_mcRegions Is tf.m_mcRegions) Then Return False Else Return True
    End Function

    ''' <summary>
    '''  provides for locking the display for all graphics objects when editing a blob
    '''  this operation is performance lengthy for large blobs and thus it is best not to be executed
    '''  when updating while locking only those objects with a click on them to avoid the accidental
    '''  mismatch of the blob and a corresponding subfeature
    '''  </summary>
    ''' <remarks></remarks>

    Private Sub LockFeatures()
        ' Large blobs skip locking, since their display is the bitmap mask.
        If m_LargeBlob Then Return
        For Each sf As McMMSubFeature In m_SubFeatures
            sf.LockDisplay()
        Next
        Return
    End Sub

    ''' <summary>
    ''' The index follows mcmmfTypes: 0 points, 1 lines, 2 regions. Any other value or a missing
    ''' container gives Nothing. Select Case on an Object compares late bound.
    ''' </summary>
    Friend Function GetFeatures(ByVal ind As Object) As McFeatures
        Dim retFeatures As McFeatures = Nothing

        Select Case ind
            Case 0
                If Not m_mcPoints Is Nothing Then
                    retFeatures = m_mcPoints
                End If
            Case 1
                If Not m_mcLines Is Nothing Then
                    retFeatures = m_mcLines
                End If
            Case 2
                If Not m_mcRegions Is Nothing Then
                    retFeatures = m_mcRegions
                End If
        End Select
        Return retFeatures
    End Function
    ''' <summary>
    ''' Only blobs return a list. Each present container is added under the same name "Objects", and
    ''' an empty list gives Nothing.
    ''' </summary>
    Friend Function GetFeaturesList() As McFeaturesList
        ' do it for all blobs masks of pickpoint features, and master only for now
        If Not IsBlob() Then

            Return Nothing
        End If

        Dim FeaturesList As New McFeaturesList
        If Not m_mcPoints Is Nothing Then FeaturesList.Add(m_mcPoints, "Objects")
        If Not m_mcLines Is Nothing Then FeaturesList.Add(m_mcLines, "Objects")
        If Not m_mcRegions Is Nothing Then FeaturesList.Add(m_mcRegions, "Objects")
        If FeaturesList.Count = 0 Then Return Nothing Else Return FeaturesList
    End Function
    ''' <summary>
    ''' Scans the container's displayed objects, read directly rather than through the cache, and
    ''' counts those whose subfeature belongs to this feature. Returns the container index of the
    ''' first one, with the count in NLength, or -1 and 0 when none match. Indexes are taken to be
    ''' contiguous: a feature at 7, 8 and 9 gives 7 and a count of 3.
    ''' </summary>
    Private Function GetRangeForTheFeature(ByVal Features As Object, ByRef NLength As Integer, Optional ByVal Track As Boolean = False) As Integer


        Dim ofeat As McMMFeature = Me
        Dim dobs As McDisplayedObjects = Features.DisplayedObjects
        Dim FirstIndex As Integer = -1

        Dim NumLength As Integer = 0

        Dim SubF As McMMSubFeature

        For Each gobj As IMcGraphObj In dobs
            SubF = SubFeatureFromDisplObj(gobj)
            ' no need of going out of bound subfeature of a different feature (master vs. derived)
            ' whenever the first feature is needed (pickpoint recreation) it is always from the
            ' same origin for all subfeatures
            If (SubF IsNot Nothing) AndAlso (SubF.Parent Is ofeat) Then
                If FirstIndex < 0 Then FirstIndex = SubF.FeatureIndex
                NumLength = NumLength + 1
            End If
        Next


        GetRangeForTheFeature = FirstIndex
        NLength = NumLength
    End Function


    ''' <summary>
    ''' Recomputes geometry in temporary containers and hands it back to the feature's containers.
    ''' Derived angle-between-lines copies two points of each parent line. Non-pick-point masters
    ''' only refresh holes and labels and rebuild children. Pick point masters copy their points and
    ''' run the pick point tool. With bDataOnly the tool is created without an overlay, and
    ''' subfeatures are not recreated.
    ''' </summary>
    Public Sub Rebuild(Optional ByVal bDataOnly As Boolean = False)
        Dim firstIndex As Integer, NewLength As Integer

        Dim Sf, Sf1 As McMMSubFeature
        Dim FPos As Object
        Dim mcP As McPoints = Nothing
        Dim mcL As McLines = Nothing
        Dim mcR As McRegions = Nothing
        Dim FeaturePositions1 As Object
        Dim FeaturePositions2 As Object
        Dim fTemp As Object

        On Error GoTo Err_
        FPos = Nothing
        FeaturePositions1 = Nothing
        FeaturePositions2 = Nothing

        If IsDerived Then
            CreateLocalContainers(mcP, mcL, mcR)
            Select Case m_FeatureType
                Case McMeasurements.enumMMTypes.mmttAngleBetweenLines
                    'new parameters for derived features in case of different classes
                    'the calculated feature takes the first two points of each of the two parent lines
                    Sf = m_Parents(0)
                    Sf1 = m_Parents(1)
                    fTemp = Sf.GetFeatures
                    fTemp.GetFeaturePoints(Sf.FeatureIndex, FeaturePositions1)

                    fTemp = Sf1.GetFeatures
                    fTemp.GetFeaturePoints(Sf1.FeatureIndex, FeaturePositions2)

                    ' Points 0 and 1 come from the first parent line and points 2 and 3 from the
                    ' second, so each parent line needs at least two points.
                    mcP.SetFeaturePoints(0, FeaturePositions1(0))
                    mcP.SetFeaturePoints(1, FeaturePositions1(1))


                    mcP.SetFeaturePoints(2, FeaturePositions2(0))
                    mcP.SetFeaturePoints(3, FeaturePositions2(1))
            End Select
        Else
            ' create the containers for the measurements that are derived meaning that 
            'they derive from any other features for their calculations

            If Not m_IsPickPointFeature Then

                ' in case of holes show all holes if the filled holes are to be shown
                If (Not m_mcRegions Is Nothing) AndAlso
                    (Not m_mcHoles Is Nothing) Then
                    ' The holes cache is dropped and reassigned from the regions, and the display
                    ' flag makes the next refresh reapply the fill or outline state to them.
                    ' Labels showing measurements get the text flag and an immediate Refresh.
                    FeatureDisplayedObjectsSetStale(m_mcHoles)
                    m_mcHoles = m_mcRegions.Holes
                    SetDirtyFeature(McMMData.enumSFDirtyFlags.sfdfFeaturesDisplay) ' this spins off the holes fill/outline toggle as well

                End If
                If m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement Or _
                    m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement Then
                    SetDirtyFeature(McMMData.enumSFDirtyFlags.sfdfLabelText)
                    Refresh()

                End If

                RebuildChildren()
                Exit Sub
            End If
            CreateLocalContainers(mcP, mcL, mcR)


            ' instantiate the points if none exist 
            If m_SubFeatures.Count = 0 Then
                ' A new feature copies m_mcNNewPoints points from its start index. An existing one
                ' copies the range its point subfeatures cover, except angle, which takes three
                ' points of the line before its first subfeature.
                firstIndex = m_mcStartPointFeatureIndex
                NewLength = m_mcNNewPoints
                AppendFeatures(m_mcPoints, mcP, firstIndex, -1, NewLength, False)
            Else
                'relates to the case of when including either the starting first point or an
                'extra last point - angle takes its 3 points from the line before its subfeature
                If m_FeatureType = McMeasurements.enumMMTypes.mmttAngle Then
                    m_mcLines.GetFeaturePoints(SubFeature(0).FeatureIndex - 1, FeaturePositions1)
                    mcP.SetFeaturePoints(0, FeaturePositions1(0))
                    mcP.SetFeaturePoints(1, FeaturePositions1(1))
                    mcP.SetFeaturePoints(2, FeaturePositions1(2))

                Else
                    'This is the case of the rest of the pickpoint measurements which require the subfeature index of the
                    'first subfeature constituent to be incluiding in the measurement 
                    'Pickpoint features must necessarily come in order and not in jumps otherwise huge additional
                    'effort to calculate the separate group of features is called for
                    firstIndex = GetRangeForTheFeature(m_mcPoints, NewLength)
                    AppendFeatures(m_mcPoints, mcP, firstIndex, -1, NewLength, False)
                End If
            End If
        End If

        If m_IsPickPointFeature Then
            If mcP Is Nothing Then Exit Sub
            Dim ToolOptions(10) As Double

            Dim PickPointTool1 As IMcGraphToolServer
            Dim Pick1 As Object
            Dim toolProps1 As Object

            modGlobals.m_IgnoreChangeToolNotifications = True
            ' Tool-change notifications are suppressed while the tool is obtained. Data-only
            ' creates a standalone tool; otherwise the pick points tool is selected on the master
            ' overlay and its active tool is used.
            If bDataOnly Then
                ' do not want to put anything on the list of active overlay obejcts until just before drawing
                ' also the master pick point first coordingates must be stored in data base even without the prior creation of the display
                ' this is why you have to create a phantom pick point tool
                PickPointTool1 = g_pApp.CreateOperator("McPickPointsTool", Nothing, "")
            Else
                m_mcPoints.DisplayOverlays.MasterGraphOverlay.SelectTool("McOvrMgr.McPickPointsTool", "") : PickPointTool1 = m_mcPoints.DisplayOverlays.MasterGraphOverlay.ActiveTool

            End If
            modGlobals.m_IgnoreChangeToolNotifications = False

            ' Each command sets CommandData first and then the CommandFlags(-1) value that acts on
            ' it. The containers are sent with auto display off, and slot 0 of the cloned options
            ' array carries the angle range type. The create-multiple command is followed by
            ' m_lPointToolIndex, and the result is read back from CommandData after
            ' create-then-edit.
            With PickPointTool1
                .CommandData = mcP
                .CommandFlags(-1) = mcCommandFlagsType.mcfDataCmd Or McGraphToolDataCmd.mcgtdcSetFeature
                mcP.AutoDisplay = False
                If mcL IsNot Nothing Then
                    .CommandData = mcL
                    .CommandFlags(-1) = mcCommandFlagsType.mcfLineCmd Or McGraphToolLineCmd.mcgtlcSetFeature
                    mcL.AutoDisplay = False
                End If
                If mcR IsNot Nothing Then
                    .CommandData = mcR
                    .CommandFlags(-1) = mcCommandFlagsType.mcfRegionCmd Or McGraphToolRegionCmd.mcgtrcSetFeature
                    mcR.AutoDisplay = False
                End If


                ToolOptions(0) = m_Options.AngleRangeType
                toolProps1 = ToolOptions.Clone
                .CommandData = toolProps1
                .CommandFlags(-1) = mcCommandFlagsType.mcfToolProperties Or McGraphToolToolPropertiesCmd.mcgtpcSetToolProperties

                .CommandData = -1
                .CommandFlags(-1) = mcCommandFlagsType.mcfPoint Or McGraphToolPointCmd.mcgtpcCreateMultiple
                .CommandFlags(-1) = m_lPointToolIndex
                Dim curntStateOPionShowChanges As Boolean = modGlobals.m_IgnoreChangeToolNotifications
                modGlobals.m_IgnoreChangeToolNotifications = True

                .CommandFlags(McGraphToolToolPropertiesCmd.mcgtpcSize) = McGraphToolToolPropertiesCmd.mcgtpcSize
                modGlobals.m_IgnoreChangeToolNotifications = curntStateOPionShowChanges

                ' no need to select this command turning on its flag is equivalent for that
                .CommandFlags(-1) = &H40000 Or McGraphToolCreateRegionCmd.mcgtcrcCreateThenEdit
                Pick1 = .CommandData
                PickPointTool1 = Nothing

                'Since highest level modifier is to be locked in diplay
                'some extra pick point checks should be made to avoid damage to the subfeatures data
                ' you want pickpoint master (largest blob) data individually checked and not loose
                ' the feature points for position 0
                If (Not Me.FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine) And IsNothing(Pick1) Then
                    Name = ""
                    Exit Sub
                Else
                    m_ToolData = Pick1
                End If
            End With
        Else
            ' Derived measurements call their calculators with the parent subfeatures and a
            ' temporary container. Point results use the first parent, incremental distance one or
            ' two parents (the second is Nothing when there is one), and other distances two. With
            ' fewer parents the temporary container stays empty.
            Select Case m_FeatureType
                Case McMeasurements.enumMMTypes.mmttFirstPoint _
                    , McMeasurements.enumMMTypes.mmttLastPoint _
                    , McMeasurements.enumMMTypes.mmttCentroidPoint
                    CreatePointMeasurement(CType(m_FeatureType, McMeasurements.enumMMTools), m_Parents(0), mcP)
                Case McMeasurements.enumMMTypes.mmttIncrementalDistance
                    If m_Parents.Count > 1 OrElse m_Parents.Count = 1 Then
                        If IncrementalDistance Is Nothing Then
                            IncrementalDistance = New IncrementalDistanceOptions(m_Options.IncrementalDistance)
                        End If
                        If m_Parents.Count = 1 Then
                            ' the calculator also works for one point only
                            CreateIncrDistMeasurement(m_FeatureType, m_Parents(0), Nothing, IncrementalDistance, mcL)
                        Else
                            CreateIncrDistMeasurement(m_FeatureType, m_Parents(0), m_Parents(1), IncrementalDistance, mcL)

                        End If
                    End If

                Case Else
                    If m_Parents.Count > 1 Then
                        CreateDistMeasurement(m_FeatureType, m_Parents(0), m_Parents(1), mcL)
                    End If
            End Select
        End If

        ' Without subfeatures, each result container is passed to AppendFeatures from index 0;
        ' best fit circle passes one region with True, and point types pass points. Most branches
        ' then mark the target container's cache stale so the next display read fetches its
        ' objects again.
        If m_SubFeatures.Count = 0 Then
            'we are rebuilding here only the prent containers

            AppendFeatures(mcL, m_mcLines, 0, -1, -1, False)
            FeatureDisplayedObjectsSetStale(m_mcLines)

            Select Case m_FeatureType
                Case McMeasurements.enumMMTypes.mmttBestFitCircle
                    AppendFeatures(mcR, m_mcRegions, 0, -1, 1, True)
                    FeatureDisplayedObjectsSetStale(m_mcRegions)

                Case McMeasurements.enumMMTypes.mmttFirstPoint _
                        , McMeasurements.enumMMTypes.mmttLastPoint _
                        , McMeasurements.enumMMTypes.mmttCentroidPoint
                    AppendFeatures(mcP, m_mcPoints, 0, -1, -1, False)
                    FeatureDisplayedObjectsSetStale(m_mcPoints)

                Case Else
                    AppendFeatures(mcR, m_mcRegions, 0, -1, -1, False)
                    FeatureDisplayedObjectsSetStale(m_mcRegions)
            End Select
        Else
            ' A missing first subfeature clears the name and abandons the rebuild. Otherwise its
            ' container index locates where the results go.
            Sf = SubFeature(0)
            If Sf Is Nothing Then

                Name = ""
                Exit Sub
            End If
            Dim IndexRange As Integer
            IndexRange = Sf.FeatureIndex


            Select Case m_FeatureType
                ' Angle passes two lines starting one before the subfeature index, matching the
                ' extra display line added in CreateSubFeatures.
                Case McMeasurements.enumMMTypes.mmttAngle
                    ' need to append the first point or another point
                    AppendFeatures(mcL, m_mcLines, 0, IndexRange - 1, 2, False)
                    FeatureDisplayedObjectsSetStale(m_mcLines)

                Case McMeasurements.enumMMTypes.mmttPointToPoint _
                    , McMeasurements.enumMMTypes.mmttAngleBetweenLines _
                    , McMeasurements.enumMMTypes.mmttBestFitLine _
                    , McMeasurements.enumMMTypes.mmttBestFitArc _
                    , McMeasurements.enumMMTypes.mmttCenterDistance _
                    , McMeasurements.enumMMTypes.mmttMinimumDistance _
                    , McMeasurements.enumMMTypes.mmttMaximumDistance
                    AppendFeatures(mcL, m_mcLines, 0, IndexRange, 1, False)
                    FeatureDisplayedObjectsSetStale(m_mcLines)


                Case McMeasurements.enumMMTypes.mmttIncrementalDistance
                    ' Incremental distance deletes all its subfeatures while iterating a copy of
                    ' the list, since DeleteSubFeature removes from m_SubFeatures, with the
                    ' delete-all flag set and then restored. It resets the naming counter and
                    ' empties its own lines before receiving the new results.
                    If m_SubFeatures.Count > 0 Then
                        Dim IgnoreDeleting As Boolean
                        IgnoreDeleting = modGlobals.m_gbDeletingAll
                        modGlobals.m_gbDeletingAll = True
                        Dim sfIn As New McMMData.CollectionSf
                        sfIn.InsertRange(0, m_SubFeatures)
                        For Each Sf1 In sfIn
                            DeleteSubFeature(Sf1)
                        Next
                        modGlobals.m_gbDeletingAll = IgnoreDeleting
                        m_sfIndex = 0
                    End If
                    m_mcLines.Reset()
                    AppendFeatures(mcL, m_mcLines, 0, -1, -1, False)
                    FeatureDisplayedObjectsSetStale(m_mcLines)

                Case McMeasurements.enumMMTypes.mmttFirstPoint _
                    , McMeasurements.enumMMTypes.mmttLastPoint _
                    , McMeasurements.enumMMTypes.mmttCentroidPoint
                    AppendFeatures(mcP, m_mcPoints, 0, IndexRange, 1, False)

                Case McMeasurements.enumMMTypes.mmttBestFitCircle
                    AppendFeatures(mcR, m_mcRegions, 0, IndexRange, 1, True)

                Case McMeasurements.enumMMTypes.mmttPitchWithLine
                    ' Pitch with line needs at least two lines of its own. Otherwise the name is
                    ' cleared and the rebuild stops.
                    firstIndex = GetRangeForTheFeature(m_mcLines, NewLength, True)
                    If firstIndex >= 0 And NewLength > 1 Then
                        AppendFeatures(mcL, m_mcLines, 0, firstIndex, NewLength, False)

                    Else
                        Name = ""
                        Exit Sub

                    End If

            End Select

        End If
        ' The temporaries are reset after their data has been handed back. A full rebuild then
        ' recreates subfeatures, relocks, refreshes and rebuilds children; data-only just
        ' refreshes.
        mcP.Reset()
        mcL.Reset()
        mcR.Reset()



        If Not bDataOnly Then
            CreateSubFeatures()
            LockFeatures()
            If (m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement) Or _
                (m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement) Then SetDirtyFeature(McMMData.enumSFDirtyFlags.sfdfLabelText)
            Refresh()
            RebuildChildren()
        Else
            Refresh()
        End If
        On Error GoTo 0
        Exit Sub
Err_:
        g_pApp.ShowError("Error in procedure Rebuild of Class Module McMMFeature", Err)
    End Sub
    ''' <summary>
    ''' Indexes the stored tool data late bound. A missing or short array is reported and 0 is
    ''' returned.
    ''' </summary>
    Friend Function GetToolData(ByVal Index As Integer) As Double
        On Error GoTo Err_
        GetToolData = m_ToolData(Index)
        On Error GoTo 0
        Exit Function
Err_:
        g_pApp.ShowError("Error in procedure GetToolData of Class Module McMMFeature", Err)
    End Function
    ''' <summary>
    ''' Each subfeature rebuilds the features derived from it, which is how a change reaches
    ''' dependent measurements.
    ''' </summary>
    Private Sub RebuildChildren()
        For Each sf As McMMSubFeature In m_SubFeatures
            sf.RebuildChildren()
        Next
    End Sub
    ''' <summary>
    ''' Per-feature counter for subfeature names. Example: the first call with "P" gives "P1" and
    ''' the next "P2".
    ''' </summary>
    Friend Function CreateUniqueName(ByVal Prefix As String) As String
        m_sfIndex = m_sfIndex + 1
        CreateUniqueName = Prefix & m_sfIndex
    End Function
    ''' <summary>
    ''' Picks the start index of the container the type lives in. Unlisted types fall back to the
    ''' point start index.
    ''' </summary>
    Private Function GetFeatureIndex() As Integer
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttLine _
                , McMeasurements.enumMMTypes.mmttPointToPoint _
                , McMeasurements.enumMMTypes.mmttPolygonalLine _
                , McMeasurements.enumMMTypes.mmttPitchWithLine _
                , McMeasurements.enumMMTypes.mmttAngle _
                , McMeasurements.enumMMTypes.mmttAngleBetweenLines _
                , McMeasurements.enumMMTypes.mmttBestFitLine _
                , McMeasurements.enumMMTypes.mmttBestFitArc _
                , McMeasurements.enumMMTypes.mmttCenterDistance _
                , McMeasurements.enumMMTypes.mmttMinimumDistance _
                , McMeasurements.enumMMTypes.mmttMaximumDistance _
                , McMeasurements.enumMMTypes.mmttIncrementalDistance

                GetFeatureIndex = m_mcStartLineFeatureIndex
            Case McMeasurements.enumMMTypes.mmttPolygon _
                , McMeasurements.enumMMTypes.mmttCircle _
                , McMeasurements.enumMMTypes.mmttBestFitCircle _
                , McMeasurements.enumMMTypes.mmttEllipse _
                , McMeasurements.enumMMTypes.mmttRectangle
                GetFeatureIndex = m_mcStartRegionFeatureIndex
            Case McMeasurements.enumMMTypes.mmttManualTag _
                , McMeasurements.enumMMTypes.mmttFirstPoint _
                , McMeasurements.enumMMTypes.mmttLastPoint _
                , McMeasurements.enumMMTypes.mmttCentroidPoint
                GetFeatureIndex = m_mcStartPointFeatureIndex
            Case Else
                GetFeatureIndex = m_mcStartPointFeatureIndex
        End Select
    End Function
    ''' <summary>
    ''' Circles, ellipses and rectangles whose region type shares none of the tested bits within the
    ''' low 12 bits become polygons, so GetPoints and SetPoints then treat them as point lists. The
    ''' region index comes from the first non-hidden subfeature.
    ''' </summary>
    Friend Sub ValidateFeatureType()
        Dim regFeatureType As McFeaturesType
        Dim lFeature As Integer
        ' regions that are not really ellipses, circles or rectangles become polygons
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttCircle,
                McMeasurements.enumMMTypes.mmttEllipse,
                McMeasurements.enumMMTypes.mmttRectangle
                lFeature = SubFeature(0).FeatureIndex
                regFeatureType = m_mcRegions.Type(lFeature)

                If m_FeatureType = McMeasurements.enumMMTypes.mmttEllipse AndAlso ((regFeatureType And 2) And &HFFF) = 0 Then
                    m_FeatureType = McMeasurements.enumMMTypes.mmttPolygon
                End If
                If (m_FeatureType = McMeasurements.enumMMTypes.mmttCircle Or m_FeatureType = McMeasurements.enumMMTypes.mmttBestFitCircle) AndAlso ((regFeatureType And &H1022) And &HFFF) = 0 Then
                    m_FeatureType = McMeasurements.enumMMTypes.mmttPolygon
                End If
                If m_FeatureType = McMeasurements.enumMMTypes.mmttRectangle AndAlso ((regFeatureType And &H1014) And &HFFF) = 0 Then
                    m_FeatureType = McMeasurements.enumMMTypes.mmttPolygon
                End If

        End Select

        Return

    End Sub
    ''' <summary>
    ''' The output format depends on the type. Lines and polygons give their point list, and angle
    ''' gives the points of the line before its subfeature. Rectangle gives three SINGLEPOINTs
    ''' (top-left, bottom-right, angle in the third x), circle gives two (center, then major
    ''' diameter with a second value), and ellipse gives three (center, diameters, angle in the
    ''' third x). Pick point types gather their points through a temporary container. Errors are
    ''' reported.
    ''' </summary>
    Friend Sub GetPoints(ByRef fPoints As Object)
        Dim firstCoordinates As Double
        Dim secondCoordinates As Double
        Dim minorDiam As Double
        Dim nPoints As Integer, mcP As McPoints, IndexRange As Integer
        Dim lFeature As Integer
        Dim majorDiam As Double, regionAngle As Double

        On Error GoTo Err_
        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttLine _
                    , McMeasurements.enumMMTypes.mmttPointToPoint _
                    , McMeasurements.enumMMTypes.mmttPolygonalLine
                m_mcLines.GetFeaturePoints(SubFeature(0).FeatureIndex, fPoints)
            Case McMeasurements.enumMMTypes.mmttAngle
                m_mcLines.GetFeaturePoints(SubFeature(0).FeatureIndex - 1, fPoints)

            Case McMeasurements.enumMMTypes.mmttPolygon _
            , McMeasurements.enumMMTypes.mmttCircle _
            , McMeasurements.enumMMTypes.mmttEllipse _
            , McMeasurements.enumMMTypes.mmttRectangle
                lFeature = SubFeature(0).FeatureIndex

                If m_FeatureType = McMeasurements.enumMMTypes.mmttPolygon Then
                    m_mcRegions.GetFeaturePoints(lFeature, fPoints)
                ElseIf m_FeatureType = McMeasurements.enumMMTypes.mmttRectangle Then
                    Dim sr As SINGLERECT
                    Dim rRect As Object = sr

                    m_mcRegions.GetRotatableBox(lFeature, rRect, regionAngle)
                    sr = rRect
                    Dim catchPoints(2) As SINGLEPOINT
                    catchPoints(0).x = sr.left
                    catchPoints(0).y = sr.top
                    catchPoints(1).x = sr.right
                    catchPoints(1).y = sr.bottom
                    catchPoints(2).x = regionAngle
                    fPoints = catchPoints


                Else
                    m_mcRegions.GetEllipse(lFeature, firstCoordinates, secondCoordinates, majorDiam, minorDiam, regionAngle)
                    If m_FeatureType = McMeasurements.enumMMTypes.mmttCircle Then
                        Dim catchPoints1(1) As SINGLEPOINT
                        catchPoints1(0).x = firstCoordinates
                        catchPoints1(0).y = secondCoordinates
                        catchPoints1(1).x = majorDiam
                        ' A region not of type mcCircles repeats the major diameter as the second
                        ' value. A true circle region gets its angle there.
                        If Not m_mcRegions.Type(lFeature) = mcFeaturesType.mcCircles Then
                            catchPoints1(1).y = majorDiam

                        Else
                            catchPoints1(1).y = regionAngle

                        End If
                        fPoints = catchPoints1

                    Else
                        Dim catchPoints1(2) As SINGLEPOINT
                        catchPoints1(0).x = firstCoordinates
                        catchPoints1(0).y = secondCoordinates
                        catchPoints1(1).x = majorDiam
                        catchPoints1(1).y = minorDiam
                        catchPoints1(2).x = regionAngle
                        fPoints = catchPoints1
                    End If
                End If
            Case McMeasurements.enumMMTypes.mmttManualTag
                m_mcPoints.GetFeaturePoints(SubFeature(0).FeatureIndex, fPoints)
            Case Else
                If Not m_mcPoints Is Nothing Then
                    mcP = g_pApp.CreateOperator("McPoints", m_MDParent.Image, "")
                    nPoints = 0
                    IndexRange = GetRangeForTheFeature(m_mcPoints, nPoints)
                    If IndexRange >= 0 Then AppendFeatures(m_mcPoints, mcP, IndexRange, -1, nPoints, False)
                    mcP.GetFeaturePoints(-1, fPoints)
                    mcP.Reset()
                End If

        End Select
        On Error GoTo 0
        Return

Err_:
        g_pApp.ShowError("Error in procedure GetPoints of Class Module McMMFeature", Err)
    End Sub
    ''' <summary>
    ''' Inverse of GetPoints: each type expects the same layout that GetPoints produces. A
    ''' mismatched array raises an error, which is reported.
    ''' </summary>
    Friend Sub SetPoints(ByVal fPoints As Object)
        On Error GoTo Err_
        Dim firstCoordinates As Double
        Dim secondCoordinates As Double
        Dim majorDiam As Double
        Dim minorDiam As Double
        Dim regionAngle As Double
        Dim rRect1 As SINGLERECT
        Dim nPoints As Integer, mcP As McPoints, IndexRange As Integer

        Dim lFeature As Integer

        Select Case m_FeatureType
            Case McMeasurements.enumMMTypes.mmttLine _
                    , McMeasurements.enumMMTypes.mmttPointToPoint _
                    , McMeasurements.enumMMTypes.mmttPolygonalLine
                m_mcLines.SetFeaturePoints(SubFeature(0).FeatureIndex, fPoints)

            Case McMeasurements.enumMMTypes.mmttAngle
                m_mcLines.SetFeaturePoints(SubFeature(0).FeatureIndex - 1, fPoints)

            Case McMeasurements.enumMMTypes.mmttPolygon _
            , McMeasurements.enumMMTypes.mmttCircle _
            , McMeasurements.enumMMTypes.mmttEllipse _
            , McMeasurements.enumMMTypes.mmttRectangle
                lFeature = SubFeature(0).FeatureIndex
                If m_FeatureType = McMeasurements.enumMMTypes.mmttPolygon Then
                    m_mcRegions.SetFeaturePoints(lFeature, fPoints)
                ElseIf m_FeatureType = McMeasurements.enumMMTypes.mmttRectangle Then
                    Dim ArPoints0 As SINGLEPOINT() = fPoints

                    rRect1.left = ArPoints0(0).x
                    rRect1.top = ArPoints0(0).y
                    rRect1.right = ArPoints0(1).x
                    rRect1.bottom = ArPoints0(1).y
                    regionAngle = ArPoints0(2).x
                    m_mcRegions.SetRotatableBox(lFeature, rRect1, regionAngle)
                Else
                    Dim ArPoints As SINGLEPOINT() = fPoints

                    firstCoordinates = ArPoints(0).x
                    secondCoordinates = ArPoints(0).y
                    majorDiam = ArPoints(1).x
                    minorDiam = ArPoints(1).y


                    If m_FeatureType = McMeasurements.enumMMTypes.mmttCircle Then
                        ' there is no other way to turn off and on the DisplayOnCreation therefore it has to be controlled here
                        ' circles that have width and height unequal do not display as circles,
                        ' rather they display as ellipse until the user has them turned into perfect circles
                        ' Do not set the circle's radius as an ellipse width but as its value of the framing rectangle
                        ' width or height
                        If Not minorDiam = majorDiam Then

                            ' Example: major 10 and minor 12 switch DisplayOnCreation on and call
                            ' SetEllipse with 10, 10 and 12 as the last argument. Equal values
                            ' switch it off and pass angle 0.
                            m_mcRegions.OptionFlags(mcOptionFlags.mcfRegions_DisplayOnCreation) = mcOptionFlags.mcfRegions_DisplayOnCreation
                            m_mcRegions.SetEllipse(lFeature, firstCoordinates, secondCoordinates, majorDiam, majorDiam, minorDiam)
                        Else
                            m_mcRegions.OptionFlags(mcOptionFlags.mcfRegions_DisplayOnCreation) = 0
                            m_mcRegions.SetEllipse(lFeature, firstCoordinates, secondCoordinates, majorDiam, minorDiam, 0)
                        End If


                    Else
                        regionAngle = ArPoints(2).x
                        m_mcRegions.SetEllipse(lFeature, firstCoordinates, secondCoordinates, majorDiam, minorDiam, regionAngle)
                    End If
                End If
            Case McMeasurements.enumMMTypes.mmttManualTag
                m_mcPoints.SetFeaturePoints(SubFeature(0).FeatureIndex, fPoints)
            ' Pick point types write the new points into a temporary container and pass it to
            ' AppendFeatures at the start of the feature's point range. Without a range nothing is
            ' written.
            Case Else
                If Not m_mcPoints Is Nothing Then
                    mcP = g_pApp.CreateOperator("McPoints", m_MDParent.Image, "")
                    nPoints = 0
                    IndexRange = GetRangeForTheFeature(m_mcPoints, nPoints)
                    If IndexRange >= 0 Then
                        mcP.SetFeaturePoints(-1, fPoints)
                        AppendFeatures(mcP, m_mcPoints, 0, IndexRange, nPoints, False)
                    End If
                End If
        End Select
        On Error GoTo 0
        Return

Err_:
        g_pApp.ShowError("Error in procedure SetPoints of Class Module McMMFeature", Err)
    End Sub
    Friend Function IsBlob() As Boolean
        Return m_bBlob
    End Function
    ''' <summary>
    ''' Removing a point invalidates the cached displayed objects of that container.
    ''' </summary>
    Private Sub m_mcPoints_FeatureRemoved(ByVal FeaturesObject As IMcFeatures, ByVal Index As Integer) Handles m_mcPoints.FeatureRemoved
        FeatureDisplayedObjectsSetStale(FeaturesObject)
    End Sub

    ''' <summary>
    ''' Restructured holes are handled the same way, so the next display read fetches their new
    ''' objects.
    ''' </summary>
    Private Sub m_mcHoles_Restructured(ByVal FeaturesObject As IMcFeatures, ByVal FeatureCount As Integer) Handles m_mcHoles.Restructured
        FeatureDisplayedObjectsSetStale(FeaturesObject)
    End Sub

End Class
