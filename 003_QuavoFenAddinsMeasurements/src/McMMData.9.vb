' McMMData is a measurement data object that fills a DataSet, much like a table adapter. Fill
' builds a "DataValues" table with one row per subfeature and one column per shown measurement,
' and a "StatsValues" table with one row per entry of StatTitles. The class also hands counting
' and segmentation to modGlobals.ExecuteCount and reacts to overlay and feature events so
' measurement labels stay current. The field _addCm holds a pending add command between a first
' FeatureAdded notification and a later update notification, or until the object is destroyed.
' CheckSpatialCalibration runs each calibration check at most once until its flag is set again.
Option Explicit On

Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Commands
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Application
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.IQL.Framework

Partial Public Class McMMData
    Inherits QuavoFen.IQL.Framework.McOperator
    Implements System.Data.IDataAdapter
    Implements QuavoFen.IQL.Engine.IMcUndoable

#Region "Declarations"
    Private Class BoxDict
        Inherits Dictionary(Of RectangleF, Integer)
    End Class
    ''' <summary>
    ''' Orders subfeatures by ascending SelectionTime and returns 0 for equal times; List.Sort does
    ''' not keep the order of equal items.
    ''' </summary>
    Private Class SelectionTimeComparer
        Implements IComparer(Of QuavoFen.Addins.Measurements.McMMSubFeature)
        Public Function Compare(ByVal f1 As McMMSubFeature, ByVal f2 As McMMSubFeature) As Integer Implements IComparer(Of McMMSubFeature).Compare
            If f1.SelectionTime < f2.SelectionTime Then
                Return -1
            ElseIf f1.SelectionTime > f2.SelectionTime Then
                Return 1
            Else
                Return 0
            End If
        End Function
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' A list of subfeatures with string lookup by Name; each lookup is a linear scan that stops at
    ''' the first match.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class CollectionSf
        Inherits List(Of McMMSubFeature)

        ''' <summary>
        ''' Holds the key for the current lookup so the MatchName predicate can read it; each
        ''' ContainsKey or Item call overwrites it.
        ''' </summary>
        Private _nameToFind As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns True when at least one subfeature's Name equals key.
        ''' </summary>
        Public Function ContainsKey(ByVal key As String) As Boolean
            _nameToFind = key
            Return Exists(AddressOf MatchName)
        End Function

        Private Function MatchName(ByVal sf As McMMSubFeature) As Boolean
            Return sf.Name = _nameToFind
        End Function

        ''' <summary>
        ''' Returns the first subfeature whose Name equals key, or Nothing when none matches,
        ''' because List.Find returns the default value.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As McMMSubFeature
            Get
                _nameToFind = key
                Return Find(AddressOf MatchName)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same lookup pattern as CollectionSf, but it matches features on their Key rather than a
    ''' Name.
    ''' </summary>
    Friend Class CollectionFeatures
        Inherits List(Of McMMFeature)

        Private _nameToFind As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns the first feature whose Key equals key, or Nothing when there is no match.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As McMMFeature
            Get
                _nameToFind = key
                Return Find(AddressOf MatchName)
            End Get
        End Property

        Public Function ContainsKey(ByVal key As String) As Boolean
            _nameToFind = key
            Return Exists(AddressOf MatchName)
        End Function

        ''' <summary>
        ''' Compares against Key, so callers must pass a feature key, not a display name.
        ''' </summary>
        Private Function MatchName(ByVal f As McMMFeature) As Boolean
            Return f.Key = _nameToFind
        End Function
    End Class

    Public Delegate Sub AfterRefreshEventHandler()
    Public Delegate Sub FeatureCountChangedEventHandler()
    Public Delegate Sub MeasurementCreatedEventHandler(ByVal newFeature As McMMFeature)

    ''' <summary>
    ''' Shape requested for newly created features; passed through as efShape to
    ''' modGlobals.ExecuteCount.
    ''' </summary>
    Public Enum NewFeaturesShape As Integer
        nfsDefault = 0
        nfsConvexHull = 1
        nfsEllipse = 2
        nfsHoles = 3
        nfsLinesMajorAxis = 4
        nfsLinesExtremeBoundary = 5
        nfsPointsTopLeft = 6
        nfsVectors = 7
    End Enum

    Public Enum NewFeaturesType As Integer
        nftRegion = 0
        nftLine = 1
        nftPoint = 2
    End Enum

    ' 
    ' Note: McMMData behaves like a DataSet Table Adapter. For each
    ' measurement type selected by the user we create a column
    ' in the table. One row is formed for each subfeature.
    ' A second table holds one row for each statistic (max, min, sum ...).
    '

    Private Const m_FeatureName As String = "sFeatureName"

    ''' <summary>
    ''' Titles for the statistics rows. Fill walks its first dimension with LBound/UBound and uses
    ''' each index k to read the same position of every stats array, so its bounds must stay within
    ''' the 10 slots (0 to 9) of those arrays.
    ''' </summary>
    Public StatTitles As Object

#End Region

#Region "IDataAdapter"

    ''' <summary>
    ''' Builds or extends both tables and returns the number of rows added: values rows plus
    ''' statistics rows. Existing tables are reused by name and their rows are not cleared here, so
    ''' each call appends new rows. StatTitles must be set before the call.
    ''' </summary>
    Public Function Fill(ByVal ds As DataSet) As Integer Implements IDataAdapter.Fill
        Dim colStats As Collection
        Dim statsTable As DataTable
        Dim statsCols As DataColumnCollection
        Dim stats(9) As Double
        Dim valuesTable As DataTable
        Dim valuesCols As DataColumnCollection
        Dim result As Integer
        Dim k As Integer
        Dim l As Integer
        Dim meas As MeasEntry
        Dim measCount As Integer
        Dim tableName As String = "DataValues"
        Dim shownMeas As New MeasCollection
        colStats = New Collection
        Dim fillRows As Boolean
        Dim nameCol As DataColumn
        Dim colName As String
        Dim rowColl As DataRowCollection
        Dim descriptor As MeasDescriptor
        Dim rowCount As Integer
        Dim sf As McMMSubFeature
        Dim colType As System.Type
        Dim dataCol As DataColumn
        Dim statsCol As DataColumn
        Dim caption As String
        Dim units As String
        Dim row As DataRow
        Dim entry As MeasEntry
        Dim statsRow As DataRow

        ' Gathers one statistics array per selected measurement. Numerical measurements are
        ' computed by CalcStatistics; any other measurement gets zeros in slots 0 to 8, with Rows
        ' placed in slot 8.
        For Each meas In m_Options.SelMeasurements
            If m_Options.IsMeasurementNumerical(meas.MeasDBName) Then
                CalcStatistics(meas, stats)
            Else
                Array.Clear(stats, 0, 9)
                stats(8) = Rows
            End If
            ' Slot 8 is the value the empty-column test reads. When ShowEmptyDataColumns is off, a
            ' measurement whose slot 8 is below 1 gets no column at all.
            If Not m_Options.ShowEmptyDataColumns Then
                If stats(8) >= 1 Then
                    shownMeas.Add(meas)
                    ' stats is reused on every pass, so it is cloned. Without the clone, every
                    ' Collection entry would point to the same array and hold the last
                    ' measurement's values.
                    colStats.Add(stats.Clone())
                End If
            Else
                shownMeas.Add(meas)
                colStats.Add(stats.Clone())
            End If
        Next
        ' colStats is a VB Collection and is 1-based, so entry l pairs with the l-th item of
        ' shownMeas in the loops below.
        measCount = shownMeas.Count

        If ds.Tables.Contains(tableName) Then
            valuesTable = ds.Tables(tableName)
        Else
            valuesTable = New DataTable(tableName)
            ds.Tables.Add(valuesTable)
        End If
        valuesCols = valuesTable.Columns

        statsTable = Nothing
        statsCols = Nothing
        If ds.Tables.Contains("StatsValues") Then
            statsTable = ds.Tables("StatsValues")
        Else
            statsTable = New DataTable("StatsValues")
            ds.Tables.Add(statsTable)
        End If
        statsCols = statsTable.Columns

        Try
            valuesTable.BeginLoadData()
            nameCol = Nothing
            ' On a fresh table the name column is added first, making it column 0. row(0) and
            ' statsRow(0) below depend on this.
            colName = m_FeatureName
            If valuesCols.Contains(colName) Then
                nameCol = valuesCols(colName)
            End If
            If nameCol Is Nothing Then
                nameCol = New DataColumn(colName, GetType(String)) With {.Caption = My.Resources.FeatureName}
                valuesCols.Add(nameCol)
            End If
            nameCol = Nothing
            If Not statsCols Is Nothing AndAlso Not statsCols.Contains(m_FeatureName) Then
                statsCols.Add(m_FeatureName, GetType(String)).Caption = My.Resources.FeatureName
                statsCols(statsCols.Count - 1).ReadOnly = True
            End If

            ' Double is the type of every statistics column. It is also the values column type
            ' when no descriptor is found.
            colType = GetType(Double)
            l = 0
            For Each meas In shownMeas
                l += 1
                descriptor = Nothing
                ' A failed descriptor lookup is swallowed. The column is then created as Double
                ' with no caption or ReadOnly setting.
                Try
                    descriptor = m_Options.AllMeasurements(meas.MeasDBName)
                Catch ex As Exception
                End Try
                statsCol = Nothing
                If Not statsCols Is Nothing Then
                    statsCol = statsCols.Add(meas.CombinedName, colType)
                End If
                If descriptor Is Nothing Then
                    valuesCols.Add(meas.CombinedName, colType)
                Else
                    valuesCols.Add(meas.CombinedName, descriptor.ResultValueType)
                    dataCol = valuesCols(valuesCols.Count - 1)
                    dataCol.ReadOnly = True
                    ' TypeName matches the exact type name, so descriptors of a derived type skip
                    ' the caption and units logic.
                    If TypeName(descriptor) = "MeasDescriptor" Then
                        caption = descriptor(meas.StatsField2D)
                        If m_Options.UseShortNames Then
                            ' Keeps the second colon-separated segment of the caption, so
                            ' "Group:Length" becomes "Length".
                            dataCol.Caption = caption.Split(":"c)(1)
                        Else
                            dataCol.Caption = caption
                        End If
                        ' The mcStatsIMax slot is treated as a 1-based subfeature position and
                        ' used to pick a sample subfeature for the units. For example, a value of
                        ' 3 reads SubFeature(2), and units "µm" turn caption "Length" into
                        ' "Length(µm)". Values below 1 or above the shown count leave the caption
                        ' without units.
                        If colStats(l)(mcStatsTypes.mcStatsIMax) >= 1 Then
                            If colStats(l)(mcStatsTypes.mcStatsIMax) <= m_ShownSubFeatures.Count Then
                                sf = Me.SubFeature(colStats(l)(mcStatsTypes.mcStatsIMax) - 1)
                                If Not sf Is Nothing Then
                                    units = sf.UnitsAbbreviation(meas)
                                    If units.Length > 0 Then
                                        dataCol.Caption &= "(" & units & ")"
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The statistics column copies the values caption only when a descriptor was
                    ' found.
                    If Not statsCol Is Nothing Then
                        statsCol.Caption = dataCol.Caption
                    End If
                End If
            Next

            ' When FillRowData is False, Rows empty rows are still added, so the row count matches
            ' either way.
            fillRows = FillRowData
            rowCount = Rows
            valuesTable.MinimumCapacity = rowCount
            rowColl = valuesTable.Rows
            ' k runs from 1 while SubFeature is zero-based, hence k - 1. Measurement l goes into
            ' column l + 1 because column 0 holds the name. A missing subfeature still adds a
            ' blank row.
            For k = 1 To rowCount
                row = valuesTable.NewRow()
                If fillRows Then
                    sf = SubFeature(k - 1)
                    If Not sf Is Nothing Then
                        row(0) = sf.Name
                        For l = 0 To measCount - 1
                            entry = shownMeas(l)
                            row(l + 1) = sf(entry)
                        Next
                    End If
                End If
                rowColl.Add(row)
                result += 1
            Next
        Finally
            ' EndLoadData sits in Finally so notifications, indexes and constraints are restored
            ' even if filling throws.
            valuesTable.EndLoadData()
        End Try

        Try
            statsTable.BeginLoadData()
            ' One row per title. The loop index k selects the same slot from each measurement's
            ' stats array, and colStats(l) again runs 1-based over measCount entries.
            For k = LBound(StatTitles, 1) To UBound(StatTitles, 1)
                statsRow = statsTable.NewRow()
                statsRow(0) = StatTitles(k)
                For l = 1 To measCount
                    statsRow(l) = colStats(l)(k)
                Next
                statsTable.Rows.Add(statsRow)
                result += 1
            Next
        Finally
            statsTable.EndLoadData()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' The schema is built inside Fill. This member and the remaining IDataAdapter members below
    ''' return Nothing or do nothing.
    ''' </summary>
    Friend Function FillSchema(ByVal ds As DataSet, ByVal schemaKind As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Return Nothing
    End Function

    Friend Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        Return Nothing
    End Function

    Friend Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
        End Get
        Set(ByVal value As MissingMappingAction)
        End Set
    End Property

    Friend Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
        End Get
        Set(ByVal value As MissingSchemaAction)
        End Set
    End Property

    Friend ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Has no Return, so it yields the Integer default of 0.
    ''' </summary>
    Public Function Update(ByVal ds As DataSet) As Integer Implements IDataAdapter.Update
    End Function

#End Region

    ''' <summary>
    ''' Same call as GetSegmentedFeatures except that both Boolean arguments are True and the
    ''' returned features are discarded.
    ''' </summary>
    Public Sub ExecuteCount(ByVal ActiveRegions As McRegions, ByVal ActiveLines As McLines, ByVal ActivePoints As McPoints, ByVal efShape As NewFeaturesShape, ByVal FindPhase As mcFindPhase, ByVal Interpretation As mcInterpretation, ByVal IntensityRange As Object)
        modGlobals.ExecuteCount(m_Options, Me, ActiveRegions, ActiveLines, ActivePoints, efShape, FindPhase, Interpretation, IntensityRange, True, True, 0, 0)
    End Sub

    ''' <summary>
    ''' Passes the given offsets, with both Boolean arguments False.
    ''' </summary>
    Public Function GetSegmentedFeatures(ByVal ActiveRegions As McRegions, ByVal ActiveLines As McLines, ByVal ActivePoints As McPoints, ByVal efShape As NewFeaturesShape, ByVal FindPhase As mcFindPhase, ByVal Interpretation As mcInterpretation, ByVal IntensityRange As Object, ByVal OffsetX As Long, ByVal OffsetY As Long) As McFeatures
        Return modGlobals.ExecuteCount(m_Options, Me, ActiveRegions, ActiveLines, ActivePoints, efShape, FindPhase, Interpretation, IntensityRange, False, False, OffsetX, OffsetY)
    End Function

    ''' <summary>
    ''' Same as the overload above with both offsets set to 0.
    ''' </summary>
    Public Function GetSegmentedFeatures(ByVal ActiveRegions As McRegions, ByVal ActiveLines As McLines, ByVal ActivePoints As McPoints, ByVal efShape As NewFeaturesShape, ByVal FindPhase As mcFindPhase, ByVal Interpretation As mcInterpretation, ByVal IntensityRange As Object) As McFeatures
        Return modGlobals.ExecuteCount(m_Options, Me, ActiveRegions, ActiveLines, ActivePoints, efShape, FindPhase, Interpretation, IntensityRange, False, False, 0, 0)
    End Function

    ''' <summary>
    ''' Returns True as soon as any selected measurement, and then any default measurement, has a
    ''' category bit in common with cat. The And result converts to True whenever it is nonzero.
    ''' </summary>
    Friend Function ContainsMeasuremetnsCategory(ByVal cat As mcMeasurementCategoryFlags) As Boolean
        Dim entry As MeasEntry
        Dim mds As MeasDescriptor
        For Each entry In m_Options.SelMeasurements
            mds = m_Options.AllMeasurements(entry.MeasDBName)
            If (mds.Categories And cat) Then
                Return True
            End If
        Next
        For Each entry In m_Options.DefaultMeasNames
            mds = m_Options.AllMeasurements(entry.MeasDBName)
            If (mds.Categories And cat) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Refreshes the manual-measurement toolbar buttons whenever the split overlay creates an
    ''' object.
    ''' </summary>
    Private Sub oSplitOverlay_ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        gManualMeasurements.UpdateToolBarButtons(Me)
    End Sub

    ''' <summary>
    ''' Re-applies the overlay style when the active class changes.
    ''' </summary>
    Private Sub m_OptionsLoc_ActiveClassChanged() Handles m_OptionsLoc.ActiveClassChanged
        SetOverlayStyle()
    End Sub

    ''' <summary>
    ''' Acts only when labels show measurements. It flags the owning features for a label and
    ''' compatible-object update, and unless bSetOptionOnly is set it redraws the subfeature.
    ''' Passing -1, -1 to SubFeatureFromDisplObj selects by object alone; a Nothing result makes
    ''' this a no-op.
    ''' </summary>
    Private Sub UpdateLabelIfNecessary(ByVal [Object] As McGraphObj, Optional ByVal bSetOptionOnly As Boolean = False)

        ' to process label properly
        Dim oSf As McMMSubFeature = SubFeatureFromDisplObj([Object], -1, -1)

        If Not oSf Is Nothing Then
            If Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement Or _
               Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement Then
                ' This is the smart Method to detect drag/handle drag event of
                ' all the sub features belonging to the same feature by object
                ' id. We don't listen to drag but drag handle event of the overlay
                ' a user activates a drag handle when he/she press down the mouse 
                ' on the handle and move the mouse. Hence, all the sub feature
                ' end up here. All sub features belonging to the id = obj.Id are 
                ' updated accordingly here as if the drah event is called 
                ' for each sub features.
                oSf.GetFeatures.OptionFlags = mcOptionFlags.foUpdateLabel Or mcOptionFlags.foUpdateCompatibleObjects
                ' Angle subfeatures are marked value-dirty and their parent rebuilt.
                ' m_IgnoreChangeToolNotifications is raised only for the rebuild, so change-tool
                ' notifications it causes are ignored. Other types just Refresh.
                If Not bSetOptionOnly Then
                    If oSf.FeatureType = McMMSubFeature.mcmmsfTypes.mcmmsfAngle Then
                        m_IgnoreChangeToolNotifications = True
                        ' Force update of sub feature display:
                        oSf.SetDirtySubFeature(McMMData.enumSFDirtyFlags.sfdfValue)
                        oSf.Parent.Rebuild(True)
                        m_IgnoreChangeToolNotifications = False
                    Else
                        oSf.Refresh()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handle drags and whole-object drags both route through the same label update.
    ''' </summary>
    Private Sub oMeasOverlay_ObjectHandleDragged(ByVal Overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay, ByVal [Object] As QuavoFen.IQL.Display.Overlays.McGraphObj, ByVal Handle As Integer) Handles oMeasOverlay.ObjectHandleDragged
        UpdateLabelIfNecessary([Object])
    End Sub

    Private Sub oMeasOverlay_ObjectDragged(ByVal Overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay, ByVal [Object] As QuavoFen.IQL.Display.Overlays.McGraphObj) Handles oMeasOverlay.ObjectDragged
        UpdateLabelIfNecessary([Object])
    End Sub

    ''' <summary>
    ''' Two-phase creation of a manual line measurement. It acts only on by-reference notifications,
    ''' when labels show measurements and no snap method is active. A single added feature with no
    ''' update flag creates the command and keeps it in _addCm. A later update notification copies
    ''' the parent's points into it, completes and records it, then clears it.
    ''' </summary>
    Private Sub m_mcLines_FeatureAdded(ByVal FeaturesObject As QuavoFen.IQL.Features.IMcFeatures, ByVal FirstIndex As Integer, ByVal AddedCount As Integer)
        If Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement Or _
                    Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement Then
            Dim basicFeatures As QuavoFen.IQL.Features.IMcBasicFeatures
            basicFeatures = FeaturesObject
            If Not basicFeatures Is Nothing Then
                ' Notifications without dwfByRef end the handler here.
                If (basicFeatures.NotifyContext And QuavoFen.IQL.Features.mcDataWindowFlags.dwfByRef) = 0 Then Return
                ' Every listed snap method skips creation; only the final Else branch creates or
                ' completes commands.
                If Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds Then
                    'do nothing
                ElseIf Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge Then
                    'do nothing
                    Return
                ElseIf Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine Then
                    'do nothing
                    Return
                ElseIf Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle Then
                    'do nothing    
                    Return
                Else
                    ' Batches of more than one feature are ignored; only a single added line is
                    ' turned into a measurement.
                    If AddedCount <> 1 Then Return

                    ' Takes the first display object the overlay shows for the added feature.
                    Dim obj As McGraphObj = FeaturesObject.DisplayedObjects(FirstIndex, Me.oMeasOverlay)(0)
                    Dim sf As McMMSubFeature = Nothing
                    If (basicFeatures.NotifyContext And QuavoFen.IQL.Features.mcDataWindowFlags.dwfDWUpdateObj) = 0 Then
                        _addCm = CreateFeature(obj, False)
                        sf = SubFeatureFromDisplObj(obj)
                        If Not sf Is Nothing Then sf.Parent.Refresh(True)
                    Else
                        If Not _addCm Is Nothing Then
                            Dim points As Object = Nothing
                            sf = _addCm.Output.Value
                            sf.Parent.GetPoints(points)
                            Dim pts2 As New List(Of PointF)
                            Dim pt As SINGLEPOINT
                            ' GetPoints fills an untyped Object, which is enumerated as
                            ' SINGLEPOINT values and converted to PointF for the command.
                            For Each s As SINGLEPOINT In points
                                pt = s
                                pts2.Add(New PointF(pt.x, pt.y))
                            Next
                            _addCm.Points = pts2
                            _addCm.CreationComplete(Me)
                            _addCm.Record()
                            _addCm = Nothing
                            Return
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' If an object is destroyed while an add command is still pending, the half-created feature is
    ''' removed by its parent key and the command is dropped, so the next FeatureAdded starts fresh.
    ''' </summary>
    Private Sub oMeasOverlay_ObjectAboutToBeDestroyed(ByVal Overlay As McGraphOverlay, ByVal [Object] As McGraphObj)
        If Not _addCm Is Nothing Then
            Dim sf As McMMSubFeature = _addCm.Output.Value
            Remove(sf.Parent.Key)
            _addCm = Nothing
        End If
    End Sub

#Region "Helper Methods"

    ''' <summary>
    ''' Runs at most one check per call. Spatial takes priority, and the intensity branch is reached
    ''' only when the spatial branch is not taken. Each flag is cleared after its branch even if the
    ''' command is not registered. For example, with both flags set and no spatial calibration, this
    ''' call runs the spatial check and a later call runs the intensity check.
    ''' </summary>
    Public Sub CheckSpatialCalibration()
        If m_bCheckSpatialCalibration AndAlso Image.SpatialCalibration Is Nothing Then
            If g_pApp.Commands.Exists("Application.Document.CheckSpatialCalibration") Then
                Dim pCmd As McCommand = g_pApp.Commands("Application.Document.CheckSpatialCalibration")
                Dim pArgs = New Dictionary(Of String, Object)
                pArgs.Add("Input", Image)
                pCmd.Execute(pArgs)
            End If
            m_bCheckSpatialCalibration = False
        ElseIf m_bCheckIntensityCalibration AndAlso Image.IntensityCalibration Is Nothing Then

            If g_pApp.Commands.Exists("Application.Document.CheckIntensityCalibration") Then
                Dim pCmd As McCommand = g_pApp.Commands("Application.Document.CheckIntensityCalibration")
                Dim pArgs = New Dictionary(Of String, Object)
                pArgs.Add("Input", Image)
                pCmd.Execute(pArgs)
            End If
            m_bCheckIntensityCalibration = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' When the point at Index 2 moves and labels show measurements, the previous temporary feature
    ''' is discarded. A new temporary angle feature is then built from m_resultsPoints using the
    ''' overlay's active tool.
    ''' </summary>
    Private Sub m_resultsPoints_CoordinatesChanged(ByVal FeaturesObject As IMcFeatures, ByVal Index As Integer)
        If Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement Or _
          Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement Then
            If Index = 2 Then
                Dim pTool As IMcGraphToolServer = Overlay.ActiveTool
                CleanupTempFeature()
                m_tmpMMFeature = QuavoFen.Addins.Measurements.AddCommand.CreateFromTool(Me, _
                    McMeasurements.enumMMSTypes.mmtsAngle, m_resultsPoints, pTool, False)
            End If
        End If
    End Sub


End Class
