' Wraps one entry of an McFeatures container (a point, line or region, or a tool-derived angle or
' best-fit shape) that belongs to an McMMFeature. It tracks the entry's index and container
' identifier, the overlay objects drawn for it, and its selection, visibility, class and snap
' settings. Point, line and region values are read from the McMeasures collection shared with the
' parent, at this sub-feature's index. Angle and best-fit values come from parent tool data, which
' Measure caches in per-key dictionaries. Bits in m_DirtySubFeatureFlags drive lazy work: Refresh
' rebuilds the label when a label or shown bit is set, Value and UnitsAbbreviation re-run Measure
' when the value bit is set, and ParentSubFeature re-resolves when its bit is set. Create or
' SimpleCreate must run first because most members dereference m_Parent and m_Features, and Reset
' removes the shapes and drops both references.
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Overlays
Imports QuavoFen.Addins.Measurements.McMMData

Public Class McMMSubFeature
    ''' <summary>
    ''' Role and behaviour bits, each a distinct power of two, so they combine with Or and are
    ''' tested with And. Prefix turns the role bits into a name suffix. AddDisplayObject and
    ''' LockDisplay read Movable and Selectable to decide which overlay style bits to write.
    ''' </summary>
    Public Enum mcmmsfFlags
        mcmmsffMain = 1
        mcmmsffBFPoint = 2
        mcmmsffPPLine = 4
        mcmmsffRBlob = 8
        mcmmsffLBlob = 16
        mcmmsffPBlob = 32
        mcmmsffMovable = 256
        mcmmsffSelectable = 512
        mcmmsffDataHidden = 1024     ' The data is not included in averages, totals, etc
        mcmmsffDisplHidden = 2048    ' The display object is not shown in the image but the data is shown in the reports
        mcmmsffEFPoint = 64
    End Enum

    ''' <summary>
    ''' Kinds of container a sub-feature can point into. Measure tests each bit of m_ContainerType
    ''' separately, so a combined value runs every matching branch. mcmmsfAny is 1+2+4+8+16 = 31.
    ''' mcmmsfArea and mcmmsfBlob are both equal to mcmmsfRegion (4), so any Select Case arm for
    ''' regions matches them too.
    ''' </summary>
    Public Enum mcmmsfTypes
        mcmmsfNone = 0
        mcmmsfPoint = 1
        mcmmsfLine = 2
        mcmmsfRegion = 4
        mcmmsfAngle = 8
        mcmmsfBestFit = 16
        mcmmsfAny = mcmmsfPoint Or mcmmsfLine Or mcmmsfRegion Or mcmmsfAngle Or mcmmsfBestFit
        mcmmsfCustom1 = 32
        mcmmsfCustom2 = 64
        mcmmsfArea = mcmmsfRegion
        mcmmsfPolygon = 512
        mcmmsfTriangle = 128
        mcmmsfOvalEx = 256
        mcmmsfBlob = mcmmsfRegion
        mcmmsfBrightfieldlineprofile = 1024
        mcmmsfBrightfieldCircleintensityprofile = 2048
        mcmmsfBrightfieldArcintensityprofile = 4096
    End Enum

    ''' <summary>
    ''' Passed to m_Options.IsMeasurementSupported, which decides whether a value comes from
    ''' m_Measures, from the class fields or from the m_Values cache.
    ''' </summary>
    Private m_ContainerType As mcmmsfTypes
    ''' <summary>
    ''' Container that holds the shape. m_Index selects the entry, and m_Identifier lets
    ''' SelectorFromID find the entry again after removals have shifted positions.
    ''' </summary>
    Private m_Features As QuavoFen.IQL.Features.McFeatures
    'index in the collection
    Private m_Index As Integer
    ' unique id in container (and image)
    Private m_Identifier As Long
    Private m_Name As String
    ''' <summary>
    ''' Owning feature. Create sets it and Reset clears it, so after Reset every member that reaches
    ''' through Parent stops working.
    ''' </summary>
    Private m_Parent As McMMFeature
    Private m_Flags As mcmmsfFlags

    ''' <summary>
    ''' Measurement collection shared with the parent. It holds values for every feature in the
    ''' container, and this sub-feature reads its own entry at m_Index.
    ''' </summary>
    Private m_Measures As McMeasures
    Private m_GlobalIndex As Integer    ' index in the list of our subfeatures
    ''' <summary>
    ''' Features derived from this shape. RebuildChildren rebuilds them after a snap changes the
    ''' shape, and Reset empties the list.
    ''' </summary>
    Private m_Children As New CollectionFeatures      'List of child features derived from this shape (sub-regions)

    ''' <summary>
    ''' Keyed by the offset text (tIndex - FeatureIndex), so the same offset is stored once. Reset
    ''' uses the count as the number of extra display objects when it decides how far to renumber.
    ''' </summary>
    Private m_RelFeatureIndexes As New Collection    ' This list holds the indexes of the features relative to the base feature
    Private m_Selected As Boolean

    ''' <summary>
    ''' DateTime.Now.Ticks at the moment of selection. The Selected setter waits until the tick
    ''' value changes, so two selections made back to back get different times.
    ''' </summary>
    Private m_SelectionTime As Long

    Private m_Shown As Boolean

    ''' <summary>
    ''' Indices into the parent's displayed-objects collection for m_Features. DisplayObject returns
    ''' Nothing for an index past the end, so every loop over this list skips stale entries.
    ''' </summary>
    Private m_DisplayObjects As New List(Of Integer)      'DisplayObjects holds indices into the display objects collection

    ''' <summary>
    ''' Filled by Measure for tool-derived types and keyed by measurement DB name. m_UnitsStrs holds
    ''' the matching unit text under the same keys, and both are cleared before each refill.
    ''' </summary>
    Private m_Values As New Dictionary(Of String, Double)
    Private m_UnitsStrs As New Dictionary(Of String, String)
    ' this variable holds the flag for the dirty state of the sub-features
    Private m_DirtySubFeatureFlags As enumSFDirtyFlags = enumSFDirtyFlags.sfdfAll

    ' special snap flags per feature
    Private m_bSnapFeature As Boolean = False
    ''' <summary>
    ''' Snap settings for this feature only. When m_bSnapFeature is set, AutoAdjust writes them into
    ''' the global options for one snap and then puts the global values back.
    ''' </summary>
    Private m_sfSnapToImageMethod As McMMOptions.mcmmSnapMethods
    Private m_sfSnapRadius As Int16
    Private m_sfCaliperMatchLength As Int16
    Private m_sfCaliperWidth As Int16

    ' this is where we store the picture class for this features (only class for the feature). Classes for sub-features are stored in their container
    Private m_ValClass As Long
    ' variables to save values
    Private _cachedBorderStyle As mcGraphObjBorderStyle

    ''' <summary>
    ''' Changed through Unpickable. While it is True, _cachedBorderStyle holds the border style to
    ''' restore when it is switched off.
    ''' </summary>
    Private _bUnpickable As Boolean = False

    Private m_ParentSubFeature As McMMSubFeature

    ''' <summary>
    ''' Shared by all instances. It holds the RgnPerArea measurement ID, looked up once from
    ''' m_Options.AllMeasurements, and -1 means it has not been looked up yet.
    ''' </summary>
    Private Shared mRgnPerAreaID As Integer = -1

    ''' <summary>
    ''' Ors the given bits into the pending mask, so work that is already pending stays pending.
    ''' Only when the shown bit is among them is the parent container told to rebuild its shown
    ''' rows. That call goes to the container's SetDirtySf and does not come back through this
    ''' method.
    ''' </summary>
    Friend Sub SetDirtySubFeature(Optional ByVal eFlags As enumSFDirtyFlags = enumSFDirtyFlags.sfdfAll)
        ' dirty flag O and label at the same time
        ' this is sort of hack
        m_DirtySubFeatureFlags = m_DirtySubFeatureFlags Or eFlags
        ' if we will call parentMD.SetDirtySF into this, there will be a loop - it used to crash/freeze LT
        If (eFlags And enumSFDirtyFlags.sfdfShown) AndAlso Not (Me.Parent Is Nothing OrElse Me.Parent.ParentMD Is Nothing) Then
            Me.Parent.ParentMD.SetDirtySf(enumSFDirtyFlags.sfdfShownRows)
        End If
    End Sub
    ''' <summary>
    ''' Returned as Object. It holds the McMMFeature children added with AddChild.
    ''' </summary>
    Public ReadOnly Property Children() As Object
        Get
            Return m_Children
        End Get
    End Property
    Public ReadOnly Property FeatureType() As mcmmsfTypes
        Get
            Return m_ContainerType
        End Get
    End Property

    Public ReadOnly Property Parent() As McMMFeature
        Get
            Return m_Parent
        End Get
    End Property

    Public Property Flags() As mcmmsfFlags
        Get
            Return m_Flags
        End Get
        Set(ByVal value As mcmmsfFlags)
            m_Flags = value
        End Set
    End Property

    ''' <summary>
    ''' A best-fit point follows the ShowBestFitPoints option, and the main sub-feature of a
    ''' pitch-with-line feature follows ShowPerpBaseLine. Separately, the mcmmsffDataHidden flag
    ''' always forces True. Example: flags Main Or DataHidden on a plain line feature give False
    ''' from the first checks but True overall.
    ''' </summary>
    Public ReadOnly Property Hidden() As Boolean
        Get
            Hidden = False
            If m_Flags And mcmmsfFlags.mcmmsffBFPoint Then
                Hidden = Not m_Options.ShowBestFitPoints
            ElseIf m_Flags And mcmmsfFlags.mcmmsffMain And (m_Parent.FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine) Then
                Hidden = Not m_Options.ShowPerpBaseLine
            End If
            Return Hidden OrElse (m_Flags And mcmmsfFlags.mcmmsffDataHidden) <> 0
        End Get
    End Property

    Public Property Name() As String
        Get
            Name = m_Name
        End Get
        Set(ByVal value As String)
            ' Assigning the current name does nothing. A new name marks the label text dirty and
            ' calls Refresh, which writes the new label text into the feature container.
            If m_Name = value Then
                Exit Property
            End If
            m_Name = value
            m_DirtySubFeatureFlags = m_DirtySubFeatureFlags Or enumSFDirtyFlags.sfdfLabelText
            Refresh()
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Selected = m_Selected
        End Get
        Set(ByVal value As Boolean)
            ' Pushes the new state to every display object first and then stores it. The wait loop
            ' below keeps selection times unique, and the parent container's list of selected
            ' sub-features is marked dirty. Any error goes to the application error dialog.
            On Error GoTo ErrHnd
            Dim lObjIndex As Integer
            Dim pObj As McGraphObj
            For Each lObjIndex In m_DisplayObjects
                pObj = DisplayObject(lObjIndex)
                If Not (pObj Is Nothing) Then
                    pObj.Selected = value
                End If
            Next lObjIndex
            m_Selected = value
            If m_Selected Then
                m_SelectionTime = Now.Ticks ' make sure two selections will not result in same time
                Do While m_SelectionTime = Now.Ticks
                Loop
            End If
            If Not (Me.Parent Is Nothing OrElse Me.Parent.ParentMD Is Nothing) Then
                Me.Parent.ParentMD.SetDirtySf(enumSFDirtyFlags.sfdfSelectedSubFeatures)
            End If
            On Error GoTo 0
            Exit Property
ErrHnd:
            g_pApp.ShowError("Error in procedure Selected of Class Module McMMSubFeature", Err)
        End Set
    End Property
    Public ReadOnly Property SelectionTime() As Long
        Get
            SelectionTime = m_SelectionTime
        End Get
    End Property
    ''' <summary>
    ''' Pans the image window so this shape sits near the middle of the visible area. It does
    ''' nothing when there is no window or view, or when the scrollbars are hidden.
    ''' </summary>
    Public Sub ScrollToObject()
        If Me.Parent Is Nothing Then Exit Sub
        Dim pWin As McWindow = g_pApp.Windows.Item(Me.Parent.ParentMD.Image)
        If pWin Is Nothing Then Exit Sub
        If pWin.View Is Nothing Then Exit Sub
        If pWin.View.ScrollBarsAreVisible = False Then Exit Sub
        ' make sure the shape is visible - the first point will do
        Dim i As Integer
        Dim j As Integer
        ' -1 means that no reference point was found. A large blob uses its first outline point;
        ' any other shape uses the centre of its first display object that is not Nothing.
        Dim x As Single = -1
        Dim y As Single
        If Me.Parent.IsLargeBlob Then
            Dim points As Object = Nothing
            j = Me.GetFeatures.GetFeaturePoints(Me.FeatureIndex, points)
            If Not (points Is Nothing) Then
                If j > 0 Then
                    x = (points(0).x)
                    y = (points(0).y)
                End If
            End If

        Else
            Dim pObj As McGraphObj
            Dim lObjIndex As Integer

            For Each lObjIndex In m_DisplayObjects
                pObj = DisplayObject(lObjIndex)
                If Not (pObj Is Nothing) Then
                    pObj.GetCenter(x, y)
                    GoTo GotPoints
                End If
            Next lObjIndex
GotPoints:
        End If
        If x = -1 Then Exit Sub
        ' Subtracts half the visible image span from the reference point. Example: centre x = 500
        ' with a client width of 400 at magnification 2 shows 200 image pixels, so the scroll x is
        ' 500 - 100 = 400. Math.Max keeps shapes near the left or top edge at 0.
        i = Math.Max(0, x - (pWin.ImageView.ClientWindowWidth / pWin.ImageView.Magnification) / 2)
        j = Math.Max(0, y - (pWin.ImageView.ClientWindowHeight / pWin.ImageView.Magnification) / 2)
        pWin.ImageView.SetPanScroll(i, j)
    End Sub
    ''' <summary>
    ''' Looks up a display object by index in the parent's collection for this container. An index
    ''' past the end gives Nothing, and an exception is reported and also gives Nothing.
    ''' </summary>
    Private Function DisplayObject(ByVal Index As Integer) As McGraphObj

        Try
            If Index < SfDispObjectsContainer.Count Then
                DisplayObject = SfDispObjectsContainer.Item(Index)
            Else
                DisplayObject = Nothing
            End If
        Catch ex As Exception
            g_pApp.ShowError("Error in DisplayObject of McMMSubFeature", ex)
        End Try
        Return DisplayObject
    End Function
    ''' <summary>
    ''' Applies one colour to the border and fill of each display object, and to its label text when
    ''' LabelClassColor is on. Opacity becomes FilledOutlinesOpacity when outlines are filled and
    ''' 100 otherwise.
    ''' </summary>
    Public Sub SetColor(ByVal intColor As Integer)
        Dim lObjIndex As Integer
        Dim pObj As McGraphObj
        For Each lObjIndex In m_DisplayObjects
            pObj = DisplayObject(lObjIndex)
            If Not (pObj Is Nothing) Then
                pObj.BorderColor = intColor
                pObj.FillColor = intColor
                ' When a region is drawn as an outline, the outlines of its holes are recoloured
                ' as well. Any error in this part is swallowed, so the main shape still gets its
                ' colour.
                If (Not m_Options.FilledOutlines) AndAlso (m_ContainerType = mcmmsfTypes.mcmmsfRegion) AndAlso (Not m_Parent.Holes Is Nothing) Then
                    Try

                        Dim Rgns As McRegions = m_Features
                        Dim hIndices As McMeasure = Rgns.mRgnNumHoles
                        ' Holes are looked up only when the hole count at this index is above
                        ' zero. mvRgnHoleIndices may hold one index or an array of indices, and
                        ' each is bounds-checked against the holes' display collection.
                        If Not hIndices Is Nothing AndAlso hIndices.Value(m_Index) > 0 Then
                            Dim holes As McRegions = m_Parent.Holes
                            hIndices = Rgns.mvRgnHoleIndices
                            Dim objHoleIndex As Object = hIndices.Value(m_Index)
                            Dim hDisplObjContainer As McDisplayedObjects = m_Parent.FeatureDisplayedObjects(holes)
                            Dim hDisplObj As McGraphObj = Nothing

                            Dim hArrIndex As Integer
                            If IsArray(objHoleIndex) Then
                                For Each hArrIndex In objHoleIndex
                                    If hArrIndex < hDisplObjContainer.Count Then
                                        hDisplObj = hDisplObjContainer.Item(hArrIndex)
                                        hDisplObj.BorderColor = intColor
                                    End If
                                Next hArrIndex
                            Else
                                hArrIndex = objHoleIndex
                                If hArrIndex < hDisplObjContainer.Count Then
                                    hDisplObj = hDisplObjContainer.Item(hArrIndex)
                                    hDisplObj.BorderColor = intColor
                                End If
                            End If

                        End If
                    Catch ex As Exception

                    End Try
                End If
                pObj.Opacity = IIf(m_Options.FilledOutlines, m_Options.FilledOutlinesOpacity, 100)
                If (m_Options.LabelClassColor) Then
                    Dim pObjText As McGraphObjText = pObj.LabelObject
                    If Not pObjText Is Nothing Then pObjText.TextColor = intColor
                End If
            End If
        Next lObjIndex
    End Sub
    ''' <summary>
    ''' Acts only on point sub-features and maps the shape number through PointShapeEnums before
    ''' setting it on each display object.
    ''' </summary>
    Public Sub SetPointShape(ByVal pShape As Integer)
        If m_ContainerType <> mcmmsfTypes.mcmmsfPoint Then Exit Sub
        Dim lObjIndex As Integer
        Dim pObj As McGraphObjPoint
        For Each lObjIndex In m_DisplayObjects
            pObj = DisplayObject(lObjIndex)
            If Not (pObj Is Nothing) Then
                pObj.Shape = PointShapeEnums(CInt(pShape))
            End If
        Next lObjIndex
    End Sub
    Public Property Show() As Boolean
        Get
            Show = m_Shown
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the current value does nothing. A change writes the hidden style bit on
            ' each display object and marks the parent container's shown rows dirty, so the list
            ' view picks it up.
            If m_Shown = value Then Exit Property
            m_Shown = value
            ' note: this method has no impact on the actual appearance of the overlays but used to control how much of the overlay is shown to the user in the sub-feature list
            Dim lObjIndex As Integer
            Dim pObj As McGraphObj
            For Each lObjIndex In m_DisplayObjects
                pObj = DisplayObject(lObjIndex)
                If Not (pObj Is Nothing) Then
                    pObj.Style(McGraphObjStyle.mcGraphObjStyleHidden) = IIf(m_Shown, McGraphObjStyle.mcGraphObjStyleHidden, McGraphObjStyle.mcGraphObjStyleNone)
                End If
            Next lObjIndex
            ' mark the data to refresh the status of this feature in the grid
            If Not (Me.Parent Is Nothing OrElse Me.Parent.ParentMD Is Nothing) Then
                Me.Parent.ParentMD.SetDirtySf(enumSFDirtyFlags.sfdfShownRows)
            End If
        End Set
    End Property
    Friend Property Unpickable() As Boolean
        Get
            Return _bUnpickable
        End Get
        Set(ByVal value As Boolean)
            ' Writes the unpickable style bit on each display object. On switching on, the current
            ' border style is saved and the selected border style is shown; on switching off, the
            ' saved style is put back. Only one style is saved, and each object in the loop
            ' overwrites it.
            If _bUnpickable = value Then Exit Property
            _bUnpickable = value
            Dim lObjIndex As Integer
            Dim pObj As McGraphObj
            For Each lObjIndex In m_DisplayObjects
                pObj = DisplayObject(lObjIndex)
                If Not (pObj Is Nothing) Then
                    pObj.Style(McGraphObjStyle.mcGraphObjStyleUnpickable) = IIf(Not _bUnpickable, McGraphObjStyle.mcGraphObjStyleUnpickable, McGraphObjStyle.mcGraphObjStyleNone)
                    If _bUnpickable Then
                        ' save the current border style
                        _cachedBorderStyle = pObj.BorderStyle
                    End If
                    pObj.BorderStyle = IIf(_bUnpickable, mcGraphObjBorderStyle.mcGraphObjBorderStyleSelected, _cachedBorderStyle)

                End If
            Next lObjIndex
        End Set
    End Property
    ''' <summary>
    ''' Wraps the enum in a MeasEntry and uses the name-based overload.
    ''' </summary>
    Default Public ReadOnly Property Value(ByVal meas As eMeasures) As Object
        Get
            Return Value(New MeasEntry(meas))
        End Get
    End Property
    Default Public ReadOnly Property Value(ByVal MeasName As MeasEntry) As Object
        Get
            Dim tMeasDescr As MeasDescriptor = Nothing
            ' Returns the missing-value double when the container type does not support the
            ' measurement; otherwise it passes the descriptor on to the full overload.
            Dim tSFType As McMMSubFeature.mcmmsfTypes = m_Options.IsMeasurementSupported(m_ContainerType, MeasName.MeasDBName, tMeasDescr)
            If tSFType = McMMSubFeature.mcmmsfTypes.mcmmsfNone Then Return OMGlobal.McMissingDouble()
            Return Value(MeasName, tMeasDescr)
        End Get
    End Property
    ''' <summary>
    ''' Picks the source from the descriptor's type. Point, line and region values are read from
    ''' m_Measures at m_Index. The Any type gives the class number, the class name or the parent
    ''' sub-feature name. Every other type reads the m_Values cache. Exceptions are shown and return
    ''' the missing-value double.
    ''' </summary>
    Default Friend ReadOnly Property Value(ByVal MeasName As MeasEntry, ByVal measDescr As MeasDescriptor) As Object
        Get
            Try
                Dim tSFType As McMMSubFeature.mcmmsfTypes = measDescr.MeasType
                Select Case tSFType
                    Case mcmmsfTypes.mcmmsfRegion, mcmmsfTypes.mcmmsfPoint, mcmmsfTypes.mcmmsfLine
                        ' Percent of parent area is 100 × own area ÷ parent area when a parent
                        ' sub-feature exists; for example, 25 and 200 give 12.5. Without a parent,
                        ' it falls back to the stored RgnPerArea value × 100.
                        If measDescr.Measure = eMeasures.RgnPercentParentArea Then
                            If Not Me.ParentSubFeature Is Nothing Then
                                ' return the feature size
                                Dim tParSize As Double = 1.0
                                Dim tMsrEntr As New MeasEntry(eMeasures.RgnArea)
                                tParSize = ParentSubFeature.Value(tMsrEntr)
                                Dim tSize As Double = (100 * Value(tMsrEntr)) / tParSize
                                Return tSize

                            End If
                            If (mRgnPerAreaID = -1) Then
                                Dim tEntry As New MeasEntry(eMeasures.RgnPerArea)
                                Dim measD As MeasDescriptor = m_Options.AllMeasurements(tEntry.MeasDBName)
                                mRgnPerAreaID = measD.ID
                            End If
                            Dim tMeasure As McMeasure = m_Measures(mRgnPerAreaID)
                            If Not (tMeasure Is Nothing OrElse tMeasure.Count <= 0) Then
                                Return tMeasure.Value(m_Index) * 100
                            Else
                                Return OMGlobal.McMissingDouble()
                            End If
                        ElseIf Not (m_Measures Is Nothing) Then
                            Dim tMeasure As McMeasure = m_Measures(measDescr.NameForDB)
                            Dim tValue As Object
                            ' A one-dimensional measure returns the value at m_Index, or the
                            ' missing value when the measure is empty or throws. Two or three
                            ' dimensions return either the raw per-feature array (Values) or one
                            ' statistic reduced from it. Anything else is the missing value.
                            If measDescr.NumberOfDimensions = 1 Then
                                Try
                                    If Not (tMeasure Is Nothing OrElse tMeasure.Count <= 0) Then
                                        tValue = tMeasure.Value(m_Index)
                                    Else
                                        tValue = OMGlobal.McMissingDouble()
                                    End If
                                Catch ex As Exception
                                    tValue = OMGlobal.McMissingDouble()
                                End Try
                            ElseIf measDescr.NumberOfDimensions > 1 AndAlso measDescr.NumberOfDimensions < 4 Then
                                If MeasName.StatsField2D = mcmmStatField.Values Then
                                    Return tMeasure.Value(m_Index)
                                Else
                                    tValue = Globals.GetStatValueFromArray(tMeasure.Value(m_Index), MeasName.StatsField2D, 0, -1)
                                End If
                            Else
                                tValue = OMGlobal.McMissingDouble()
                            End If

                            ' For a line angle when g_bDegrees is False, the value is scaled by
                            ' π/180; for example, 90 becomes about 1.5708.
                            If tSFType = mcmmsfTypes.mcmmsfLine AndAlso (measDescr.Measure = eMeasures.LnAngle) AndAlso (Not g_bDegrees) Then
                                ' convert in degrees
                                Return tValue / 180 * Val("3.141592653589793")
                            Else
                                Return tValue
                            End If
                        Else
                            Return OMGlobal.McMissingDouble()
                        End If

                    ' Class returns m_ValClass as a Double, and class name returns the display
                    ' name of that class from the options. Every other Any measurement falls
                    ' through to the name of the parent sub-feature.
                    Case mcmmsfTypes.mcmmsfAny
                        Select Case measDescr.Measure
                            Case eMeasures.AnyClass
                                Return CDbl(m_ValClass)
                            Case eMeasures.AnyClassName
                                Return (m_Options.Classes(m_ValClass).DisplayName)
                        End Select

                        Return ParentSubFeatureName
                    Case Else
                End Select

                ' in this case we get it based on the name
                If (m_DirtySubFeatureFlags And enumSFDirtyFlags.sfdfValue) Then
                    Me.Measure()
                End If
                Dim tObj As Object = m_Values.Item(MeasName.MeasDBName)
                Return tObj
            Catch ex As Exception
                g_pApp.ShowError(" Error in in procedure Value of Class Module McMMSubFeature", ex)
                Return OMGlobal.McMissingDouble()
            End Try
        End Get

    End Property
    Public ReadOnly Property ParentSubFeature() As McMMSubFeature
        Get
            ' Re-resolves the containing sub-feature through the parent container's
            ' FindParentSubFeature, then clears only this bit. For large blobs, or when there is
            ' no parent, the lookup is skipped but the bit is still cleared, so the cached
            ' reference is returned until the bit is set again.
            If m_DirtySubFeatureFlags And enumSFDirtyFlags.sfdfParentFeature Then
                ' redefine the parent feature
                If Not (Me.Parent Is Nothing OrElse Me.Parent.ParentMD Is Nothing) AndAlso Not Me.Parent.IsLargeBlob Then
                    m_ParentSubFeature = Me.Parent.ParentMD.FindParentSubFeature(Me)
                End If
                m_DirtySubFeatureFlags = m_DirtySubFeatureFlags And (Not enumSFDirtyFlags.sfdfParentFeature)
            End If
            Return m_ParentSubFeature
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string when there is no parent sub-feature.
    ''' </summary>
    Public ReadOnly Property ParentSubFeatureName() As String
        Get
            If Not (Me.ParentSubFeature Is Nothing) Then
                Return m_ParentSubFeature.Name
            Else
                Return ""
            End If
        End Get
    End Property
    Friend Function GetValueObject(ByVal eMeas As MeasEntry) As Object
        ' Uses the entry's DB name and its 2D statistic field.
        Return GetValueObject(eMeas.MeasDBName, eMeas.StatsField2D)
    End Function
    ''' <summary>
    ''' Returns the measurement for every feature in the container, not just this one. A
    ''' one-dimensional measure returns its whole Value. A multi-dimensional measure returns one
    ''' statistic per feature, and the array length is the absolute first entry of the shape info;
    ''' for example, 5 gives indices 0 to 4. Returns 0 when the type is unsupported or on error.
    ''' </summary>
    Friend Function GetValueObject(ByVal MeasName As String, ByVal stField As mcmmStatField) As Object
        Try
            GetValueObject = Nothing
            Dim tMeasDescr As MeasDescriptor = Nothing
            Dim tType As McMMSubFeature.mcmmsfTypes = m_Options.IsMeasurementSupported(m_ContainerType, MeasName, tMeasDescr)
            If (tType = mcmmsfTypes.mcmmsfRegion OrElse tType = mcmmsfTypes.mcmmsfLine OrElse tType = mcmmsfTypes.mcmmsfPoint) Then

                If Not ((m_Measures Is Nothing) OrElse (tMeasDescr Is Nothing)) Then
                    If (tMeasDescr.NumberOfDimensions = 1) Then
                        Return m_Measures(tMeasDescr.NameForDB).Value
                    Else
                        Dim tMeasure As McMeasure = Me.m_Measures(tMeasDescr.NameForDB)
                        Dim tObjField As Object = tMeasure.ValueMcObject.Shape(mcobjShapeInfoControl.mcobjShapeInfoControlSpecified)
                        Dim tDimSz As Object = Math.Abs(tObjField(0)) - 1
                        Dim tBaseVal As Double() = New Double(tDimSz) {}
                        For i As Integer = 0 To tBaseVal.GetUpperBound(0)
                            tBaseVal(i) = Globals.GetStatValueFromArray(tMeasure.Value(i), stField, 0, -1)
                        Next i
                        Return tBaseVal
                    End If
                End If
            End If

        Catch ex As Exception
            g_pApp.ShowError("GetValueObject(" & MeasName & ")", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' True for point and line measurements, and for region measurements other than percent of
    ''' parent area, which needs a second sub-feature to compute.
    ''' </summary>
    Friend Function IsMeasurementSupportedOnSingleBlob(ByVal MeasName As String) As Boolean
        Dim tMeasDescr As MeasDescriptor = Nothing
        Dim tType As McMMSubFeature.mcmmsfTypes = m_Options.IsMeasurementSupported(m_ContainerType, MeasName, tMeasDescr)
        If tType = mcmmsfTypes.mcmmsfRegion AndAlso Not tMeasDescr.Measure = eMeasures.RgnPercentParentArea Then Return True
        Return (tType = mcmmsfTypes.mcmmsfPoint OrElse tType = mcmmsfTypes.mcmmsfLine)
    End Function
    ''' <summary>
    ''' Fills OutStats with nine values in this order: mean, std dev, min, max, range, sum, 1-based
    ''' index of min, 1-based index of max, count. The caller must pass an array of at least nine.
    ''' One-dimensional stats come from the McMeasure aggregates; multi-dimensional stats come from
    ''' McBasicStatistics over GetValueObject. Returns False for unsupported types, when m_Measures
    ''' is Nothing, or when the mean cannot be read.
    ''' </summary>
    Public Function GetStats(ByVal MeasName As MeasEntry, ByRef OutStats() As Double) As Boolean

        Dim tMeasDescr As MeasDescriptor = Nothing
        Dim MSFType As McMMSubFeature.mcmmsfTypes = m_Options.IsMeasurementSupported(m_ContainerType, MeasName.MeasDBName, tMeasDescr)

        If MSFType = mcmmsfTypes.mcmmsfNone Then Return False
        Select Case MSFType
            Case mcmmsfTypes.mcmmsfPoint, mcmmsfTypes.mcmmsfLine, mcmmsfTypes.mcmmsfRegion
                If m_Measures Is Nothing Then Exit Function
                Dim pMeas As McMeasure = m_Measures(tMeasDescr.NameForDB)
                If tMeasDescr.NumberOfDimensions = 1 Then
                    Try
                        OutStats(0) = pMeas.Mean

                    Catch ex As Exception
                        My.Application.Log.WriteException(ex, TraceEventType.Error, "Error in McMMSubFeature.GetStats(), could not get statistics from " & tMeasDescr.NameForDB)
                        Return False
                    End Try

                    OutStats(1) = pMeas.StdDev
                    OutStats(2) = pMeas.Min
                    OutStats(3) = pMeas.Max
                    OutStats(4) = pMeas.Range
                    OutStats(5) = pMeas.Sum
                    OutStats(6) = (pMeas.MinFeatureIndex + 1)
                    OutStats(7) = (pMeas.MaxFeatureIndex + 1)
                    OutStats(8) = pMeas.Count
                Else
                    Dim pBStat As BASIC_STATISTICS
                    Dim tMeasVals As Object = Me.GetValueObject(tMeasDescr.NameForDB, MeasName.StatsField2D)
                    pBStat = OMGlobal.McBasicStatistics(tMeasVals)
                    OutStats(0) = pBStat.Mean
                    OutStats(1) = pBStat.StdDev
                    OutStats(2) = pBStat.Minimum
                    OutStats(3) = pBStat.Maximum
                    OutStats(4) = pBStat.Range
                    OutStats(5) = pBStat.Sum
                    OutStats(6) = (pBStat.IndexOfMinimum + 1)
                    OutStats(7) = (pBStat.IndexOfMaximum + 1)
                    OutStats(8) = pBStat.Count
                End If
                ' For line angles when g_bDegrees is False, the first six entries are divided by
                ' 180/π. The two indices and the count are left unscaled.
                If (MSFType = mcmmsfTypes.mcmmsfLine) AndAlso (tMeasDescr.Measure = eMeasures.LnAngle) AndAlso (Not g_bDegrees) Then
                    ' convert in degrees
                    Dim CVal As Double = 180 / Val("3.141592653589793")
                    OutStats(0) /= CVal
                    OutStats(1) /= CVal
                    OutStats(2) /= CVal
                    OutStats(3) /= CVal
                    OutStats(4) /= CVal
                    OutStats(5) /= CVal
                End If
                Return True
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' Point, line and region read the spatial unit abbreviation attribute of their measure, None
    ''' gives an empty string, and other types read m_UnitsStrs after Measure runs if the value bit
    ''' is set. Once the handler moves to ErrHnd, an error just exits with whatever was already
    ''' assigned; only errors raised before that point show a dialog.
    ''' </summary>
    Public ReadOnly Property UnitsAbbreviation(ByVal MeasName As String) As String
        Get
            Dim tMeasDescr As MeasDescriptor = Nothing
            UnitsAbbreviation = ""
            On Error GoTo ErrShow
            Select Case m_Options.IsMeasurementSupported(m_ContainerType, MeasName, tMeasDescr)
                Case mcmmsfTypes.mcmmsfPoint, mcmmsfTypes.mcmmsfLine, mcmmsfTypes.mcmmsfRegion
                    If m_Measures Is Nothing Then Exit Property
                    Dim pMeas As McMeasure
                    On Error GoTo ErrHnd
                    pMeas = m_Measures(tMeasDescr.NameForDB)
                    UnitsAbbreviation = pMeas.Attributes(mcMeasurementAttributeID.mcMeasurementAttributeIDSpatialUnitsAbbrev)
                Case mcmmsfTypes.mcmmsfNone
                Case Else
                    On Error GoTo ErrHnd
                    If m_DirtySubFeatureFlags And enumSFDirtyFlags.sfdfValue Then
                        Me.Measure()
                    End If
                    If m_UnitsStrs.ContainsKey(MeasName) = True Then UnitsAbbreviation = m_UnitsStrs(MeasName)
            End Select
ErrHnd:
            On Error GoTo 0
            Exit Property
ErrShow:
            g_pApp.ShowError("Error in procedure UnitsAbbreviation of Class Module McMMSubFeature", Err)
            On Error GoTo 0
            UnitsAbbreviation = ""
        End Get
    End Property
    ''' <summary>
    ''' A multi-dimensional measure reduced to an index of min or max, or to an item count, has no
    ''' unit, so it returns an empty string. Every other entry is looked up by name.
    ''' </summary>
    Public ReadOnly Property UnitsAbbreviation(ByVal Meas As MeasEntry) As String
        Get
            If Meas.IsMultiDim Then
                If Meas.StatsField2D = mcmmStatField.IMax OrElse Meas.StatsField2D = mcmmStatField.IMin OrElse Meas.StatsField2D = mcmmStatField.NItems Then
                    UnitsAbbreviation = ""
                    Exit Property
                End If
            End If
            UnitsAbbreviation = Me.UnitsAbbreviation(Meas.MeasDBName)
        End Get
    End Property
    ''' <summary>
    ''' Reads the spatial units exponent attribute of the measure for point, line and region types.
    ''' It stays 0 for other types, when m_Measures is Nothing, and for errors after the handler
    ''' moves to ErrHnd.
    ''' </summary>
    Public ReadOnly Property SpatialUnitExponent(ByVal MeasName As String) As Integer
        Get
            Dim tMeasDescr As MeasDescriptor = Nothing
            On Error GoTo ErrShow
            SpatialUnitExponent = 0
            Select Case m_Options.IsMeasurementSupported(m_ContainerType, MeasName, tMeasDescr)
                Case mcmmsfTypes.mcmmsfPoint, mcmmsfTypes.mcmmsfLine, mcmmsfTypes.mcmmsfRegion
                    If m_Measures Is Nothing Then Exit Property
                    Dim pMeas As McMeasure
                    On Error GoTo ErrHnd
                    pMeas = m_Measures(tMeasDescr.NameForDB)
                    SpatialUnitExponent = pMeas.Attributes(mcMeasurementAttributeID.mcMeasurementAttributeIDSpatialUnitsExponent)
                Case mcmmsfTypes.mcmmsfNone
                Case Else
                    On Error GoTo ErrHnd
            End Select
ErrHnd:
            On Error GoTo 0
            Exit Property
ErrShow:
            g_pApp.ShowError("Error in procedure SpatialUnitExponent of Class Module McMMSubFeature", Err)
        End Get
    End Property
    ''' <summary>
    ''' Abbreviation used in measurement labels. Percent of parent area and the tool-derived types
    ''' take it from the descriptor. Other point, line and region measures read it from the stored
    ''' measure, and a failed read gives an empty string.
    ''' </summary>
    Private ReadOnly Property AbbrevStr(ByVal MeasName As String) As String
        Get
            AbbrevStr = ""
            Dim tMeasDescr As MeasDescriptor = Nothing
            Select Case m_Options.IsMeasurementSupported(m_ContainerType, MeasName, tMeasDescr)
                Case mcmmsfTypes.mcmmsfPoint, mcmmsfTypes.mcmmsfLine, mcmmsfTypes.mcmmsfRegion
                    If tMeasDescr.NameForDB = "mRgnPercentParentArea" Then
                        Return tMeasDescr.Abbreviation
                    End If
                    If Not m_Measures Is Nothing Then
                        Dim pMeas As McMeasure
                        On Error GoTo ErrHnd
                        pMeas = m_Measures(tMeasDescr.NameForDB)
                        If Not pMeas Is Nothing Then
                            AbbrevStr = pMeas.Attributes(mcMeasurementAttributeID.mcMeasurementAttributeIDAbbreviation)
                        End If
                        On Error GoTo 0
                    End If
                Case mcmmsfTypes.mcmmsfNone
                Case Else
                    Return tMeasDescr.Abbreviation
            End Select
            Exit Property
ErrHnd:
            AbbrevStr = ""
            On Error GoTo 0
        End Get
    End Property
    Public ReadOnly Property FeatureIndex() As Integer
        Get
            FeatureIndex = m_Index
        End Get
    End Property
    ''' <summary>
    ''' Finds m_Index again from m_Identifier and shifts every display index by the same amount.
    ''' This happens only when the list still holds the old main index. Example: old index 7 with
    ''' display list {7, 8} and new index 5 becomes {5, 6}.
    ''' </summary>
    Private Sub Reindex() ' index in collection may change
        Dim tIndex As Integer = m_Index
        m_Index = m_Features.SelectorFromID(m_Identifier)

        'the following code is based on assumption that all the display objects were added in sequence (not outside the function and not mixed with other objects)
        If m_DisplayObjects.Contains(tIndex) Then
            Dim arDisplayObjects As New List(Of Integer)
            For Each dlIndex As Integer In m_DisplayObjects
                arDisplayObjects.Add(dlIndex - tIndex + m_Index)
            Next
            m_DisplayObjects = arDisplayObjects
        End If
    End Sub
    ''' <summary>
    ''' The parent's displayed objects for this sub-feature's own container.
    ''' </summary>
    Private ReadOnly Property SfDispObjectsContainer() As McDisplayedObjects
        Get
            Return m_Parent.FeatureDisplayedObjects(m_Features)
        End Get
    End Property

    ''' <summary>
    ''' Marks the displayed objects stale, then calls Reindex on each sub-feature whose display
    ''' object lies at or after max(0, Index - Shift + 1). Example: Index 4 with Shift 1 starts at
    ''' 4, and with Shift 3 starts at 2. Nothing happens when Features is Nothing or Index is at or
    ''' past the count.
    ''' </summary>
    Private Sub Renumerate(ByVal Features As McFeatures, ByVal Index As Integer, ByVal Shift As Integer)
        If Features Is Nothing Then Exit Sub
        If Features.Count <= Index Then Exit Sub
        Dim pDO As McDisplayedObjects
        Dim ObjIndex As Integer
        Dim nIndex As Integer = Math.Max(0, Index - Shift + 1)
        m_Parent.FeatureDisplayedObjectsSetStale(Features)
        pDO = m_Parent.FeatureDisplayedObjects(Features)
        For ObjIndex = nIndex To pDO.Count - 1
            Dim pObj As IMcGraphObj = pDO.Item(ObjIndex)
            Dim SubFeat As McMMSubFeature = modGlobals.SubFeatureFromDisplObj(pObj, -1, -1)
            If Not SubFeat Is Nothing Then SubFeat.Reindex()
        Next ObjIndex
    End Sub
    ''' <summary>
    ''' Detaches this sub-feature. Selection-change handling is suppressed for the whole run, and
    ''' the old setting is restored on both the normal path and the error path. Children are
    ''' cleared, and this sub-feature's shapes are removed from the container unless everything is
    ''' being deleted. Afterwards m_Parent, m_Features and m_Measures are Nothing.
    ''' </summary>
    Public Sub Reset()
        If m_Parent Is Nothing Then Exit Sub

        On Error GoTo ErrHnd
        Dim oldIgnoreSelChange As Boolean = modGlogbals2.m_IgnoreSelectionChange
        modGlogbals2.m_IgnoreSelectionChange = True
        Me.SetDirtySubFeature(enumSFDirtyFlags.sfdfMaskSubFeature)
        ClearCollection(m_Children, True)
        m_ParentSubFeature = Nothing
        Dim iDisp As McDisplayedObjects

        Dim pObj As McGraphObj

        iDisp = m_Parent.FeatureDisplayedObjects(m_Features)

        If Not m_gbDeletingAll Then
            If Not (m_Features Is Nothing) Then
                ' With extra display objects, the loop walks from the end, so a removal does not
                ' shift indices that have not been visited yet. It removes each object that
                ' resolves back to this instance and renumbers after every removal. If fewer than
                ' 1 + the stored offsets were removed, it renumbers once more by the shortfall.
                If (m_RelFeatureIndexes.Count > 0) Then
                    Dim counter As Integer = 0
                    For index As Integer = iDisp.Count - 1 To 0 Step -1
                        pObj = iDisp.Item(index)
                        Dim SubFeat As McMMSubFeature = modGlobals.SubFeatureFromDisplObj(pObj, -1, -1)
                        If (SubFeat Is Me) Then
                            m_Features.RemoveFeature(index)
                            counter += 1
                            Renumerate(m_Features, index, 1)
                        End If
                    Next
                    If (counter < m_RelFeatureIndexes.Count + 1) Then
                        Renumerate(m_Features, m_Index, m_RelFeatureIndexes.Count + 1 - counter)
                    End If
                Else
                    ' With a single shape, the current position is found through the identifier
                    ' because m_Index may be out of date.
                    Dim id_feature As Integer = m_Features.SelectorFromID(m_Identifier)
                    If (id_feature >= 0) Then
                        m_Features.RemoveFeature(id_feature)
                    End If
                    Renumerate(m_Features, m_Index, 1)
                End If
            End If
        End If

        m_DisplayObjects.Clear()
        m_RelFeatureIndexes.Clear()
        m_Features = Nothing
        ' The selected list changes only if this sub-feature was in it.
        If m_Selected Then
            If Not (Me.Parent Is Nothing OrElse Me.Parent.ParentMD Is Nothing) Then
                Me.Parent.ParentMD.SetDirtySf(enumSFDirtyFlags.sfdfSelectedSubFeatures)
            End If
        End If
        m_Parent = Nothing
        m_Measures = Nothing
        modGlogbals2.m_IgnoreSelectionChange = oldIgnoreSelChange
        On Error GoTo 0
        Exit Sub
ErrHnd:
        g_pApp.ShowError("Error in procedure Reset of Class Module McMMSubFeature", Err)
        modGlogbals2.m_IgnoreSelectionChange = oldIgnoreSelChange
    End Sub
    ''' <summary>
    ''' True only for the same container reference and the same index.
    ''' </summary>
    Friend Function IsTheSame(ByVal FeatureContainer As McFeatures, ByVal Index As Integer) As Boolean
        If (FeatureContainer Is m_Features) And (Index = m_Index) Then
            IsTheSame = True
        Else
            IsTheSame = False
        End If
    End Function
    ''' <summary>
    ''' Defaults: no index or identifier (-1), no flags, shown, class 1.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        m_Index = -1
        m_Identifier = -1
        m_Flags = Nothing
        m_Shown = True
        m_ValClass = 1
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        Reset()
    End Sub

    ''' <summary>
    ''' Finalize does not run Reset; Reset must be called explicitly on the UI thread.
    ''' </summary>
    Protected Overrides Sub Finalize()
        MyBase.Finalize()
    End Sub
    Public Function GetFeatures() As McFeatures
        GetFeatures = m_Features
    End Function

    Friend Sub AddChild(ByVal Child As McMMFeature)
        m_Children.Add(Child)
    End Sub
    Public Sub RemoveChild(ByVal Child As McMMFeature)
        If m_Children.Contains(Child) Then m_Children.Remove(Child)
    End Sub
    ''' <summary>
    ''' Builds the name suffix. "BP" and "PL" accumulate, but Main, RBlob, LBlob or PBlob replace
    ''' the result with "", "R", "L" or "P", checked in that order. Example: BFPoint Or PPLine gives
    ''' "BPPL", BFPoint Or RBlob gives "R", and Main Or BFPoint gives "".
    ''' </summary>
    Private Function Prefix() As String
        Dim tPref As String = ""
        If m_Flags And mcmmsfFlags.mcmmsffBFPoint Then
            tPref = tPref & "BP"
        End If

        If m_Flags And mcmmsfFlags.mcmmsffPPLine Then
            tPref = tPref & "PL"
        End If
        If (m_Flags And mcmmsfFlags.mcmmsffMain) <> 0 Then
            tPref = ""
        ElseIf (m_Flags And mcmmsfFlags.mcmmsffRBlob) <> 0 Then
            tPref = "R"
        ElseIf (m_Flags And mcmmsfFlags.mcmmsffLBlob) <> 0 Then
            tPref = "L"
        ElseIf (m_Flags And mcmmsfFlags.mcmmsffPBlob) <> 0 Then
            tPref = "P"
        End If

        Prefix = tPref
    End Function

    ''' <summary>
    ''' The main sub-feature takes the parent's name. Others ask the parent for a unique name built
    ''' from the parent name plus the suffix.
    ''' </summary>
    Friend Sub UpdateName()
        If Len(Prefix()) = 0 Then
            ' if Prefix is empty => this is the main sub-feature => * must have feature name
            m_Name = m_Parent.Name
        Else
            m_Name = m_Parent.CreateUniqueName(m_Parent.Name & Prefix())
        End If
    End Sub
    Public Property SfClass() As Long
        Get
            Return m_ValClass
        End Get
        Set(ByVal Value As Long)
            ' Assigning the current class does nothing. A new class marks the parent's values and
            ' measurement values dirty; SfClassInt below sets the class without any notification.
            If m_ValClass = Value Then
                Exit Property
            End If
            m_ValClass = Value
            If Not (Me.Parent Is Nothing OrElse Me.Parent.ParentMD Is Nothing) Then
                Me.Parent.SetDirtyFeature(enumSFDirtyFlags.sfdfValue Or enumSFDirtyFlags.sfdfMeasValues, False)
            End If
        End Set
    End Property
    Friend WriteOnly Property SfClassInt() As Long
        Set(ByVal Value As Long)
            m_ValClass = Value
        End Set
    End Property
    ''' <summary>
    ''' Binds to the container without naming from the parent, linking display objects or measuring.
    ''' The name is the 1-based index as text, and the class is the active class. There is no bounds
    ''' check, so Identifier(Index) must be valid.
    ''' </summary>
    Friend Function SimpleCreate(ByVal Parent As McMMFeature, ByVal eType As mcmmsfTypes, ByVal FeatureContainer As McFeatures, ByVal Index As Integer, ByVal Flags As McMMSubFeature.mcmmsfFlags, ByVal ParentMeasures As McMeasures) As Boolean
        SimpleCreate = False

        m_Parent = Parent
        m_ContainerType = eType
        m_Features = FeatureContainer
        m_Measures = ParentMeasures
        m_Index = Index
        m_Identifier = m_Features.Identifier(Index)
        m_GlobalIndex = m_Index

        m_Flags = Flags
        m_Name = CStr((Index + 1))
        m_ValClass = m_Options.ActiveClass
        SimpleCreate = True
    End Function
    ''' <summary>
    ''' Full setup. It returns False when the container is Nothing or the index is outside
    ''' 0..Count-1, leaving the fields assigned so far in place. On success it names the sub-feature
    ''' and links the display object at m_Index to it through UserData. Every dirty bit is set, and
    ''' the label and values are refreshed unless global data-table updates are suppressed.
    ''' </summary>
    Friend Function Create(ByVal Parent As McMMFeature, ByVal eType As mcmmsfTypes, ByVal FeatureContainer As McFeatures, ByVal Index As Integer, ByVal Flags As McMMSubFeature.mcmmsfFlags, ByVal ParentMeasures As McMeasures) As Boolean
        Create = False

        m_Parent = Parent
        m_ContainerType = eType
        m_Features = FeatureContainer
        If m_Features Is Nothing Then Exit Function

        m_Measures = ParentMeasures
        m_Index = Index
        If (m_Features.Count <= Index) Then
            Exit Function
        End If
        m_Identifier = m_Features.Identifier(Index)


        If m_Index < 0 OrElse m_Features.Count <= m_Index Then Exit Function
        m_Flags = Flags
        If Len(Prefix()) = 0 Then
            ' if Prefix is empty => this is the main sub-feature => * must have feature name
            m_Name = m_Parent.Name
        Else
            m_Name = m_Parent.CreateUniqueName(m_Parent.Name & Prefix())
        End If
        m_ValClass = m_Options.ActiveClass

        ' coded here because it is called access the features
        Dim pObj As McGraphObj = DisplayObject(m_Index)
        If Not pObj Is Nothing Then
            pObj.UserData = Me
        End If
        m_DisplayObjects.Add(m_Index)
        SetDirtySubFeature()
        If Not m_IgnoreDataTableUpdate Then

            Refresh()
            Measure()
        End If
        Create = True
    End Function

    ''' <summary>
    ''' Reduces the display list to the single object at m_Index, re-reads the identifier, re-links
    ''' UserData and re-measures. Display objects added through AddDisplayObject are dropped from
    ''' the list.
    ''' </summary>
    Public Sub UpdateDisplayElements()

        m_DisplayObjects.Clear()
        m_Identifier = m_Features.Identifier(m_Index)

        Dim pObj As McGraphObj = DisplayObject(m_Index)
        If Not (pObj Is Nothing) Then
            pObj.UserData = Me
            m_DisplayObjects.Add(m_Index)
        End If

        Measure()
    End Sub

    ''' <summary>
    ''' Attaches an extra display object from any of the parent's containers and records its offset
    ''' from FeatureIndex. The move, resize, reshape and handle style bits are set to none unless
    ''' the Movable flag is given, and always for bitmaps. The unpickable bit is set to none unless
    ''' Selectable is given. Errors are logged as warnings.
    ''' </summary>
    Public Sub AddDisplayObject(ByVal FeatureContainer As McFeatures, ByVal tIndex As Integer, ByVal Flags As mcmmsfFlags)

        Try
            Dim pDO As McDisplayedObjects = m_Parent.FeatureDisplayedObjects(FeatureContainer)
            Dim pObj As IMcGraphObj = pDO.Item(tIndex)
            If Not pObj Is Nothing Then
                pObj.UserData = Me
                Dim tIndexStr As String = tIndex - FeatureIndex
                If Not m_RelFeatureIndexes.Contains(tIndexStr) Then
                    m_RelFeatureIndexes.Add(tIndex - FeatureIndex, tIndexStr)
                End If
                Dim bIsBitmap As Boolean = (pObj.ClassName = "McGraphObjBitmap")
                If (Flags And McMMSubFeature.mcmmsfFlags.mcmmsffMovable) = 0 OrElse bIsBitmap Then
                    pObj.Style(mcGraphObjStyle.mcGraphObjStyleMovable Or mcGraphObjStyle.mcGraphObjStyleResizable Or mcGraphObjStyle.mcGraphObjStyleReshapable Or mcGraphObjStyle.mcGraphObjStyleHandlesVisible) = McGraphObjStyle.mcGraphObjStyleNone
                End If
                If (Flags And McMMSubFeature.mcmmsfFlags.mcmmsffSelectable) = 0 Then
                    pObj.Style(mcGraphObjStyle.mcGraphObjStyleUnpickable) = McGraphObjStyle.mcGraphObjStyleNone
                End If
                m_DisplayObjects.Add(tIndex)
            End If
        Catch ex As Exception
            g_pApp.Log.WriteException(ex, TraceEventType.Warning, "Error in procedure AddDisplayObject of Class Module McMMSubFeature")
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same style rules as AddDisplayObject with this sub-feature's own flags, but stops
    ''' after the first display object that is not Nothing.
    ''' </summary>
    Public Sub LockDisplay()
        On Error GoTo ErrHnd

        Dim lObjIndex As Integer
        Dim pObj As McGraphObj
        Dim bIsBitmap As Boolean
        For Each lObjIndex In m_DisplayObjects
            pObj = DisplayObject(lObjIndex)
            If Not pObj Is Nothing Then
                bIsBitmap = (pObj.ClassName = "McGraphObjBitmap")
                If (m_Flags And McMMSubFeature.mcmmsfFlags.mcmmsffMovable) = 0 OrElse bIsBitmap Then
                    pObj.Style(mcGraphObjStyle.mcGraphObjStyleMovable Or mcGraphObjStyle.mcGraphObjStyleResizable Or mcGraphObjStyle.mcGraphObjStyleReshapable Or mcGraphObjStyle.mcGraphObjStyleHandlesVisible) = McGraphObjStyle.mcGraphObjStyleNone
                End If
                If (m_Flags And McMMSubFeature.mcmmsfFlags.mcmmsffSelectable) Then
                Else
                    pObj.Style(mcGraphObjStyle.mcGraphObjStyleUnpickable) = McGraphObjStyle.mcGraphObjStyleNone
                End If
                Exit For
            End If
        Next
        On Error GoTo 0
        Exit Sub
ErrHnd:
        g_pApp.ShowError("Error in procedure LockDisplay of Class Module McMMSubFeature", Err)
    End Sub

    Public Sub Refresh()        'label and shapes
        RefreshSubFeature()
    End Sub

    ''' <summary>
    ''' Exits at once while global data-table updates are suppressed. m_IgnoreOverlayChange stays
    ''' True for the whole run and is reset on every exit path. When a label or shown bit is set,
    ''' the label text is rebuilt and stored in the container's SourceData. Overlay styles are then
    ''' adjusted, the parent display is refreshed if bSetStyles, and the sub-feature mask bits are
    ''' cleared.
    ''' </summary>
    Friend Sub RefreshSubFeature(Optional ByVal bSetStyles As Boolean = True)
        If m_IgnoreDataTableUpdate Then Exit Sub
        On Error GoTo ErrHnd
        Dim lObjIndex As Integer
        Dim pObj As IMcGraphObj
        Dim Bb As Boolean
        Dim tBb As Boolean = True

        m_IgnoreOverlayChange = True
        Dim sTmp As String = ""
        Dim tAbbr As String


        ' set the key fields
        If (m_DirtySubFeatureFlags And (enumSFDirtyFlags.sfdfShown _
                                        Or enumSFDirtyFlags.sfdfLabelProperties _
                                        Or enumSFDirtyFlags.sfdfLabelText _
                                        Or enumSFDirtyFlags.sfdfLabelPosition)) Then
            If tBb Then

                Select Case m_Options.LabelType
                    Case McMMOptions.mcmmltTypes.mcmmltName
                        sTmp = Me.Name
                    ' Measurement labels join the formatted value, the abbreviation and the units.
                    ' Example: "12.5" with abbreviation "L" and units "mm" gives "L = 12.5 mm",
                    ' and the name-and-measurement type with name "Line1" gives "Line1 L = 12.5
                    ' mm".
                    Case McMMOptions.mcmmltTypes.mcmmltMeasurement, McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement
                        Dim pDefMeas As MeasEntry = m_Options.GetDefaultMeasurementName(m_ContainerType)

                        sTmp = m_Options.FormatNumbers(Value(pDefMeas), pDefMeas.MeasDBName)


                        If Len(Trim(sTmp)) > 0 Then
                            If (m_Options.ShowAbbreviation) Then
                                tAbbr = AbbrevStr(pDefMeas.MeasDBName)
                                If Len(tAbbr) > 0 Then
                                    sTmp = tAbbr & " = " & sTmp
                                End If
                            End If
                            If (m_Options.ShowUnits) Then
                                ' add in the units of measure in the strig if the Loptions say so 
                                tAbbr = Me.UnitsAbbreviation(pDefMeas)
                                If tAbbr.Length > 0 Then
                                    sTmp = sTmp & " " & tAbbr
                                End If
                            End If
                        End If
                        If m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement Then sTmp = Name & " " & sTmp
                    ' A single space, not an empty string, is written when no label is shown.
                    Case McMMOptions.mcmmltTypes.mcmmltNone
                        sTmp = " "
                End Select
                ' If the index is past the container count, the entry is found again through its
                ' identifier. If it is gone, a message is shown and the method returns with the
                ' dirty bits still set.
                If m_Index >= m_Features.Count Then
                    ' this may happen dring eding, double clicks, etc.
                    m_Index = m_Features.SelectorFromID(m_Identifier)
                    If m_Index < 0 Then
                        DevComponents.DotNetBar.MessageBoxEx.Show("Sub-feature " & Name & "is already deleted!")
                        m_IgnoreOverlayChange = False
                        Exit Sub
                    End If
                End If

                m_Features.SourceData(m_Index) = sTmp
                tBb = False
                Me.Parent.SetDirtyFeature(enumSFDirtyFlags.sfdfLabelProperties, False)
            End If
        End If

        ' Per-object styling runs only for best-fit points, pitch-with-line features, or when
        ' cross-bar preview is on.
        If (m_Flags And mcmmsfFlags.mcmmsffBFPoint) OrElse (m_Parent.FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine) OrElse (m_Options.ShowPreviewCrossBars) Then


            For Each lObjIndex In m_DisplayObjects
                pObj = DisplayObject(lObjIndex)
                If Not (pObj Is Nothing) Then
                    Bb = True
                    ' Best-fit points and pitch-with-line features get their hidden style bit from
                    ' Hidden and m_Shown together.
                    If (m_Flags And mcmmsfFlags.mcmmsffBFPoint) OrElse (m_Parent.FeatureType = McMeasurements.enumMMTypes.mmttPitchWithLine) Then
                        Bb = (Not Me.Hidden) And m_Shown
                        pObj.Style(McGraphObjStyle.mcGraphObjStyleHidden) = IIf(Bb, McGraphObjStyle.mcGraphObjStyleHidden, McGraphObjStyle.mcGraphObjStyleNone)
                    End If
                    ' With cross-bar preview on, selected line and point-to-point objects get
                    ' scaled cross-bar endings on both ends. Unselected objects get their endings
                    ' back from the parent container's SetLineEndings.
                    If (m_Options.ShowPreviewCrossBars) Then
                        If pObj.Selected Then  'make the main measurement line render as cross bars
                            If m_Parent.FeatureType = McMeasurements.enumMMTypes.mmttLine OrElse m_Parent.FeatureType = McMeasurements.enumMMTypes.mmttPointToPoint Then
                                pObj.LineEnding(mcGraphObjWhichEnd.mcGraphObjWhichEndBoth) = CrossBars.GetScaledCrossBarEnding()
                            End If
                        Else
                            Me.Parent.ParentMD.SetLineEndings(pObj)
                        End If
                    End If
                    If (Not pObj.LabelObject Is Nothing) Then
                        SetLabelShadow(pObj.LabelObject, m_Options)
                    End If
                End If
            Next lObjIndex
        End If
        If (bSetStyles) Then
            Me.Parent.RefreshFeaturesDisplay(m_Features, (-1), False, False)
        End If
        ' Only the sub-feature mask bits are cleared; other pending bits stay set.
        m_DirtySubFeatureFlags = m_DirtySubFeatureFlags And (Not enumSFDirtyFlags.sfdfMaskSubFeature)
        On Error GoTo 0
        m_IgnoreOverlayChange = False
        Exit Sub
ErrHnd:
        g_pApp.ShowError("Error in procedure Refresh of Class Module McMMSubFeature", Err)
        m_IgnoreOverlayChange = False
    End Sub
    ' for private use only - to select the objects of the same 
    Friend Sub SetSelected(ByVal NewVal As Boolean)

        m_Selected = NewVal
    End Sub

    Private Function GetToolGeneratedValues(ByVal Index As Integer) As Double
        Return m_Parent.GetToolData(Index)
    End Function

    ''' <summary>
    ''' Rebuilds the m_Values and m_UnitsStrs caches, testing each type bit of m_ContainerType
    ''' separately. Point, line and region call m_Measures.AddAll, once for each matching bit. Angle
    ''' reads tool slot 0 for the angle and slots 5, 6 and 7 for the centre and radius. Best-fit
    ''' reads slots 1 to 4 and scales them by the X pixel size. The value bit is cleared at the end.
    ''' </summary>
    Private Sub Measure()

        On Error GoTo ErrHnd

        m_Values.Clear()
        m_UnitsStrs.Clear()
        Dim dbTempValue As Double
        Dim lMeasName As mcmmsfTypes = mcmmsfTypes.mcmmsfPoint
        If lMeasName And m_ContainerType Then
            'Measure Points
            If Not (m_Measures Is Nothing) Then
                m_Measures.AddAll()
            End If
        End If

        lMeasName = mcmmsfTypes.mcmmsfLine
        If lMeasName And m_ContainerType Then
            'Measure Lines
            If Not (m_Measures Is Nothing) Then
                m_Measures.AddAll()
            End If
        End If
        lMeasName = mcmmsfTypes.mcmmsfRegion
        If lMeasName And m_ContainerType Then
            If Not (m_Measures Is Nothing) Then
                m_Measures.AddAll()
            End If
        End If

        lMeasName = mcmmsfTypes.mcmmsfAngle
        If lMeasName And m_ContainerType Then
            ' The angle is scaled by π/180 when g_bDegrees is False. It is stored without pixel
            ' scaling and with deg or rad as its unit.
            dbTempValue = GetToolGeneratedValues(0)
            If Not g_bDegrees Then
                dbTempValue = dbTempValue / 180 * Val("3.141592653589793")
            End If
            AddToDataArrays(dbTempValue, "mAnAngle", False, True)
            Dim cX, cY, r As Double
            cX = GetToolGeneratedValues(5)
            cY = GetToolGeneratedValues(6)
            r = GetToolGeneratedValues(7)
            ' Centre and radius go through one calibration call, so the radius is measured in
            ' calibrated space.
            Me.ConvertPointToCalibratedUnits(cX, cY, r)
            AddToDataArrays(cX, "mAnCenterX", False)
            AddToDataArrays(cY, "mAnCenterY", False)
            AddToDataArrays(r, "mAnRadius", False)
        End If

        lMeasName = mcmmsfTypes.mcmmsfBestFit
        If lMeasName And m_ContainerType Then


                    AddToDataArrays(GetToolGeneratedValues(1), "mBfMin")
                    AddToDataArrays(GetToolGeneratedValues(2), "mBfMax")
                    AddToDataArrays(GetToolGeneratedValues(3), "mBfMean")
                    AddToDataArrays(GetToolGeneratedValues(4), "mBfRMSE")

        End If

        m_DirtySubFeatureFlags = m_DirtySubFeatureFlags And (Not enumSFDirtyFlags.sfdfValue)

        On Error GoTo 0
        Exit Sub
ErrHnd:
        g_pApp.ShowError("Error in procedure Measure of Class Module McMMSubFeature", Err)
    End Sub
    ''' <summary>
    ''' Calibrates the centre together with a second point one radius to the right, and takes the
    ''' new radius as the distance between the two calibrated points. Example with a calibration
    ''' that only scales by 0.5: centre (100, 40) becomes (50, 20), (110, 40) becomes (55, 20), and
    ''' the radius is 5. Values stay unchanged when there is no image or no calibration.
    ''' </summary>
    Private Sub ConvertPointToCalibratedUnits(ByRef x As Double, ByRef y As Double, ByRef r As Double)
        If Parent.ParentMD.Image Is Nothing Then Exit Sub
        Dim tSpatCalib As McSpatialCalib = Parent.ParentMD.Image.SpatialCalibration
        If tSpatCalib Is Nothing Then
            Exit Sub
        Else
            Dim TCoord(1) As SINGLEPOINT
            TCoord(0).x = x
            TCoord(0).y = y

            TCoord(1).x = x + r
            TCoord(1).y = y
            tSpatCalib.CalibrateFloatPoints(TCoord)
            x = TCoord(0).x
            y = TCoord(0).y
            r = Math.Sqrt((TCoord(0).x - TCoord(1).x) * (TCoord(0).x - TCoord(1).x) + (TCoord(0).y - TCoord(1).y) * (TCoord(0).y - TCoord(1).y))
        End If
    End Sub
    ''' <summary>
    ''' Stores a value and its unit text under sKey. By default the value is scaled by the X pixel
    ''' size and made positive. The unit is the spatial unit abbreviation, or a localized deg or rad
    ''' for angles. Dictionary.Add throws if the key is already present, which is why Measure clears
    ''' both caches first.
    ''' </summary>
    Private Sub AddToDataArrays(ByVal dVal As Double, ByVal sKey As String, Optional ByVal bConvertToCalibVal As Boolean = True, Optional ByVal bAngleUnits As Boolean = False)
        Dim aCalibVal As Double = dVal
        If bConvertToCalibVal Then aCalibVal = Me.ConvertToCalibratedUnits(dVal, True, True)
        Dim sAngle As String
        If Not bAngleUnits Then
            sAngle = GetSpatialCalibrationUnit()
        Else
            If (g_bDegrees) Then
                sAngle = modGlobals.LocalString("deg")
            Else
                sAngle = modGlobals.LocalString("rad")
            End If
        End If
        m_Values.Add(sKey, aCalibVal)
        m_UnitsStrs.Add(sKey, sAngle)
    End Sub
    ''' <summary>
    ''' Multiplies by the X or Y pixel size; for example, 20 pixels at 0.25 per pixel gives 5, and
    ''' -20 with bAbsValue also gives 5. The value is returned unchanged when there is no image or
    ''' no calibration.
    ''' </summary>
    Private Function ConvertToCalibratedUnits(ByVal val As Double, Optional ByVal bUseXElseY As Boolean = True, Optional ByVal bAbsValue As Boolean = False) As Double
        ConvertToCalibratedUnits = val
        If Parent.ParentMD.Image Is Nothing Then Exit Function
        'should consider creating a global(per database) variable to store current spatial calibration 
        Dim tSpatCalib As McSpatialCalib = Parent.ParentMD.Image.SpatialCalibration
        If Not (tSpatCalib Is Nothing) Then
            If bUseXElseY Then
                ConvertToCalibratedUnits = val * tSpatCalib.PixelSizeX
            Else
                ConvertToCalibratedUnits = val * tSpatCalib.PixelSizeY
            End If
            If bAbsValue Then ConvertToCalibratedUnits = Math.Abs(ConvertToCalibratedUnits)
        End If
    End Function
    ''' <summary>
    ''' Returns "pix" when the calibration has no unit abbreviation, and an empty string when there
    ''' is no image or no calibration.
    ''' </summary>
    Private Function GetSpatialCalibrationUnit() As String
        GetSpatialCalibrationUnit = ""
        If Parent.ParentMD.Image Is Nothing Then Exit Function
        'should consider creating a global(per database) variable to store current spatial calibration 
        Dim tSpatCalib As McSpatialCalib = Parent.ParentMD.Image.SpatialCalibration
        If Not (tSpatCalib Is Nothing) Then
            If tSpatCalib.UnitAbbrev Is Nothing Then
                GetSpatialCalibrationUnit = "pix"
            Else
                GetSpatialCalibrationUnit = tSpatCalib.UnitAbbrev
            End If
        End If
    End Function
    ''' <summary>
    ''' Tests a square of half-side r around Coord against each display object. Coord is late-bound
    ''' and must expose X and Y. The result is False when nothing intersects.
    ''' </summary>
    Friend Function HitTest(ByVal Coord As Object, ByVal r As Single) As Boolean
        Dim lObjIndex As Integer
        Dim pObj As IMcGraphObj
        For Each lObjIndex In m_DisplayObjects
            pObj = DisplayObject(lObjIndex)
            If Not pObj Is Nothing Then
                If pObj.Intersects(Coord.X - r, Coord.Y - r, Coord.X + r, Coord.Y + r) Then
                    Return True
                End If
            End If
        Next lObjIndex
    End Function
    Friend Property GlobalIndex() As Integer  ' index in the list of our subfeatures
        Get
            ' Rebuilds the parent container's sub-feature list first when its shown rows are
            ' dirty, so the value is read only after that list is current.
            If (Me.Parent.ParentMD.IsDirty(enumSFDirtyFlags.sfdfShownRows)) Then
                Parent.ParentMD.CreateListOfSubFeatures()
            End If
            Return m_GlobalIndex
        End Get
        Set(ByVal Value As Integer)
            m_GlobalIndex = Value
        End Set
    End Property
    Public Sub GetBoundingBox(ByRef left As Single, ByRef top As Single, ByRef right As Single, ByRef bottom As Single)
        m_Features.GetFeatureBoundingBox(Me.m_Index, left, top, right, bottom)
    End Sub
    ''' <summary>
    ''' Snaps the shape to image features. It exits with False in snap template mode unless forced.
    ''' Per-feature snap settings are swapped into the global options and restored at the end. Line
    ''' features snap by line ends, by whole-line profile or to edges, and circles refit around
    ''' their ellipse centre. Points are written back only when the helper reports a positive count.
    ''' After a snap attempt, a measurement label is refreshed and children are rebuilt.
    ''' </summary>
    Public Function AutoAdjust(Optional ByVal ForceAdjust As Boolean = False) As Boolean
        If ForceAdjust = False AndAlso m_Options.SnapTemplateMode = True Then Exit Function
        Dim NewPoints As Object = Nothing
        Dim tCurrPoints() As SINGLEPOINT = New SINGLEPOINT(1) {}
        Dim tNewPoints() As SINGLEPOINT = New SINGLEPOINT(1) {}

        ' keep old values
        Dim tSnapMode As McMMOptions.mcmmSnapMethods
        Dim dummySnapRadius As Short
        Dim dummySnapMatchLen As Short
        Dim dummySnapCalWid As Short

        tSnapMode = m_Options.SnapToImage
        dummySnapRadius = m_Options.SnapRadius
        dummySnapMatchLen = m_Options.CaliperMatchLength
        dummySnapCalWid = m_Options.CaliperWidth

        If m_bSnapFeature Then
            m_Options.SnapToImage = m_sfSnapToImageMethod
            m_Options.SnapRadius = m_sfSnapRadius
            m_Options.CaliperMatchLength = m_sfCaliperMatchLength
            m_Options.CaliperWidth = m_sfCaliperWidth
        End If

        Dim bDidSnap As Boolean = False
        If Parent.FeatureType = McMeasurements.enumMMTypes.mmttLine Then
            Dim tRet As Integer
            Dim pObjIndex As Integer
            Dim pObjFeatures As McFeatures
            pObjIndex = m_Index
            pObjFeatures = m_Features
            pObjFeatures.GetFeaturePoints(pObjIndex, NewPoints)
            If m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds Then
                tRet = AdjustLineEnds(m_Options.CaliperMatchLength, pObjFeatures, m_Options.SnapRadius, m_Options.CaliperWidth, NewPoints, tCurrPoints)
                If tRet > 0 Then
                    pObjFeatures.SetFeaturePoints(pObjIndex, tCurrPoints)
                End If

            ElseIf m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine Then
                tCurrPoints(0) = NewPoints(0)
                tCurrPoints(1) = NewPoints(1)
                tRet = modGlobals.GetProfilePoints(m_Options.CaliperWidth, m_Options.CaliperMatchLength, pObjFeatures, tCurrPoints, tNewPoints, False, Nothing)
                If tRet > 0 Then
                    pObjFeatures.SetFeaturePoints(pObjIndex, tNewPoints)
                End If
            ElseIf m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge Then
                ' The caliper count passed here is SnapToEdgeCalipers + 1.
                Dim longTemp1 As Long = GetLineEdgePoints(m_Options, pObjFeatures, NewPoints(0), NewPoints(1), m_Options.SnapRadius, (m_Options.SnapToEdgeCalipers + 1), tCurrPoints)
                tRet = longTemp1

                If tRet > 0 Then pObjFeatures.SetFeaturePoints(pObjIndex, tCurrPoints)
            End If
            ' Set for every line feature, even when no snap method matched, so the label refresh
            ' and child rebuild still run.
            bDidSnap = True
        ElseIf Parent.FeatureType = McMeasurements.enumMMTypes.mmttCircle AndAlso m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle Then
            Dim newPoint As SINGLEPOINT
            Dim newCenterX As Double
            Dim newCenterY As Double
            Dim newRadiusX As Double
            Dim newRadiusY As Double
            Dim newAngle As Double
            ' Called late-bound through CObj because m_Features is declared as McFeatures. The
            ' ellipse centre seeds the circle search, which updates the region at m_Index.
            CObj(Me.m_Features).GetEllipse(m_Index, newCenterX, newCenterY, newRadiusX, newRadiusY, newAngle)
            newPoint.x = newCenterX
            newPoint.y = newCenterY
            Dim retCir As McRegions
            retCir = Me.m_Features
            modGlobals.FindCircleAroundPoint(m_Options, newPoint, retCir, m_Index, True)
            m_Features = retCir
            bDidSnap = True
        End If
        If bDidSnap Then

            If (m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement) Or (m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement) Then

                Me.SetDirtySubFeature(enumSFDirtyFlags.sfdfLabelText)
                Me.Refresh()
            End If
            If Me.m_Children.Count > 0 Then Me.RebuildChildren()
        End If

        If m_bSnapFeature Then
            m_Options.SnapToImage = tSnapMode
            m_Options.SnapRadius = dummySnapRadius
            m_Options.CaliperMatchLength = dummySnapMatchLen
            m_Options.CaliperWidth = dummySnapCalWid
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies the command's snap settings into this feature and marks it as a snap feature.
    ''' </summary>
    Friend Sub SetSnapFlags(ByVal opt As SnapOptionsCommand)
        m_bSnapFeature = True
        m_sfSnapToImageMethod = opt.SnapToImage
        m_sfSnapRadius = opt.SnapRadius
        m_sfCaliperMatchLength = opt.CaliperMatchLength
        m_sfCaliperWidth = opt.CaliperWidth
    End Sub

    ''' <summary>
    ''' An empty string copies the current global settings. Otherwise the string is
    ''' "method,radius,matchLength,width", the same order GetSnapFlags writes; for example,
    ''' "2,10,20,5". A string with fewer than four parts throws when it is indexed.
    ''' </summary>
    Friend Sub SetSnapFlags(ByVal bSnap As Boolean, Optional ByVal FlagsStr As String = "")
        m_bSnapFeature = bSnap
        If FlagsStr.Length = 0 Then
            ' use default values
            m_sfSnapToImageMethod = m_Options.SnapToImage
            m_sfSnapRadius = m_Options.SnapRadius
            m_sfCaliperMatchLength = m_Options.CaliperMatchLength
            m_sfCaliperWidth = m_Options.CaliperWidth
        Else
            Dim tVals() As String = FlagsStr.Split(CChar(","))
            m_sfSnapToImageMethod = tVals(0)
            m_sfSnapRadius = tVals(1)
            m_sfCaliperMatchLength = tVals(2)
            m_sfCaliperWidth = tVals(3)
        End If
    End Sub
    Friend Function GetSnapFlags() As String
        Return CStr(m_sfSnapToImageMethod) & "," & CStr(m_sfSnapRadius) & "," & CStr(m_sfCaliperMatchLength) & "," & CStr(m_sfCaliperWidth)
    End Function
    Public ReadOnly Property IsSnapFeature() As Boolean
        Get
            Return m_bSnapFeature
        End Get
    End Property
    ''' <summary>
    ''' Calls Rebuild(False) on each child feature.
    ''' </summary>
    Friend Sub RebuildChildren()
        Dim pMMFeature As McMMFeature
        For Each pMMFeature In m_Children
            pMMFeature.Rebuild(False)
        Next
    End Sub

End Class
