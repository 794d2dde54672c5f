' Describes measurement types and defines the recordable commands that create, move and look up
' manual measurements. Creation from the user interface goes through shared factories:
' CreateFromTool or CreateFromGrObjFeature build a feature from the drawing tool's or the
' measurement data's containers, and FromTool or FromFeature then add it to the measurement data
' after an undo backup and fill a new AddCommand with the points, name and snap settings. When a
' recorded AddCommand is replayed, OnExecuted rebuilds the feature from those points instead. Both
' paths finish in OnAfterCreate, which refreshes flags, calibration and the data table.
' ModifyFeatureCommand reuses the same recorded parameters to move an existing sub-feature, and
' DefineVariableCommand resolves an input key to a sub-feature of the active image.
Imports System.Collections.Generic
Imports System.Drawing
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Framework.Math
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Filters
Imports QuavoFen.Commands

Imports QuavoFen.IQL.Display.Overlays

''' <summary>
''' Describes one kind of measurement: its labels, subfeature type, default range and dimension
''' count. The group and short names are always derived from Name, so set Name rather than the
''' private fields.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MeasDescriptor
    Private _name As String
    Public Abbreviation As String
    Public Description As String
    Public MeasType As McMMSubFeature.mcmmsfTypes
    Public ID As Integer
    Public ImageName As String
    Public NameForDB As String

    Public Measure As eMeasures
    Public VarCartoon As Object
    Public DefaultRange As DOUBLERANGE
    Public Categories As Integer
    Public NumberOfDimensions As Integer
    Public CanFilter As Boolean
    Public AllowedParent As mcMeasurementParent

    Private _groupName As String
    Private _shortName As String
    Private _resultValueType As Type
    ''' <summary>
    ''' Called from New, so every descriptor starts with an id of -1, a 0..0 default range and
    ''' Double as the result type. CanFilter stays False until AddRange finds an available default
    ''' range.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        _name = ""
        Abbreviation = ""
        Description = "No description"
        MeasType = McMMSubFeature.mcmmsfTypes.mcmmsfNone
        ID = -1
        ImageName = ""
        DefaultRange.start = 0.0
        DefaultRange.end = 0.0
        _resultValueType = GetType(Double)
    End Sub

    Public Property ResultValueType() As Type
        Get
            Return _resultValueType
        End Get
        Set(ByVal value As Type)
            _resultValueType = value
        End Set
    End Property

    ''' <summary>
    ''' Splits on ':' and keeps only the first two parts. For example, "Size:Length" gives group
    ''' "Size" and short name "Length", and "Area" gives an empty group and short name "Area".
    ''' "a:b:c" gives group "a" and short name "b", dropping "c". An empty Name yields one empty
    ''' element, so both parts become empty.
    ''' </summary>
    Private Sub SplitName()

        Dim names() As String = _name.Split(":"c)
        If names.GetUpperBound(0) > 0 Then
            _groupName = names(0)
            _shortName = names(1)
        Else
            _groupName = ""
            _shortName = names(0)
        End If

    End Sub
    ''' <summary>
    ''' One-dimensional measurements return Name unchanged. With two or more dimensions, the short
    ''' statistic label is appended in braces, so name "Width" with label L becomes "Width{L}".
    ''' NumberOfDimensions is set by AddRange; before that call it is 0, and the plain Name is
    ''' returned.
    ''' </summary>
    Default Public ReadOnly Property FullName(ByVal StatsField2D As mcmmStatField) As String
        Get
            Dim res As String
            res = Me.Name
            If NumberOfDimensions < 2 Then
                Return res
            End If
            res = res & "{" & cLocStatsShort(StatsField2D) & "}"
            Return res
        End Get
    End Property
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub


    ''' <summary>
    ''' Releases the cartoon reference and disables filtering.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        VarCartoon = Nothing
        CanFilter = False
    End Sub

    ''' <summary>
    ''' Copies metadata from a measure object. The default range, and CanFilter = True, are applied
    ''' only when the measure reports that a range is available. Categories and the dimension count
    ''' are copied whenever the measure is not Nothing. A Nothing measure leaves the descriptor
    ''' untouched.
    ''' </summary>
    Public Sub AddRange(ByVal m As McMeasure)
        If Not m Is Nothing AndAlso m.Attributes(mcMeasurementAttributeID.mcMeasurementDefaultRangeAvailable) Then
            DefaultRange.start = m.Attributes(mcMeasurementAttributeID.mcMeasurementDefaultRangeMin)
            DefaultRange.end = m.Attributes(mcMeasurementAttributeID.mcMeasurementDefaultRangeMax)
            CanFilter = True
        End If
        If m Is Nothing Then Return
        Me.Categories = m.Attributes(mcMeasurementAttributeID.mcMeasurementCategories)
        Me.NumberOfDimensions = m.Attributes(mcMeasurementAttributeID.mcMeasurementNumberOfDimensions)
    End Sub
    Public ReadOnly Property GroupName() As String
        Get
            Return _groupName
        End Get
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            SplitName()
        End Set
    End Property
    Public ReadOnly Property ShortName() As String
        Get
            Return _shortName
        End Get
    End Property
End Class

''' <summary>
''' Records the creation of a measurement. MeasurementType, Points, FeatureName, SnapFeature and
''' SnapOptions are the recorded parameters that OnExecuted replays to rebuild the same measurement.
''' </summary>
<InteractionTypeAttribute(InteractionFlags.None)> _
Public Class AddCommand
    Inherits MeasurementsCommand

    ''' <summary>
    ''' The same constant is the property's initial value and its DefaultValue, so the two stay
    ''' identical.
    ''' </summary>
    Private Const sPrompt As String = "Create new measurement on image. Click Ok to use recorded measurement points."

    <CommandParameter(), System.ComponentModel.DefaultValue(sPrompt)> _
    Public Overrides Property Prompt As String = sPrompt

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Public Property Output As McCommandOutputArgument(Of Object) = New McCommandOutputArgument(Of Object)(Me)

    ''' <summary>
    ''' OnRunning runs before the input is stored and the base run starts, so interactive mode can
    ''' arm the drawing tool first. The result is read from Output afterwards.
    ''' </summary>
    Public Overloads Sub Run(ByVal input As Object, ByRef output As Object)
        OnRunning()
        Me.Input.Value = input
        MyBase.Run()
        output = Me.Output.Value
    End Sub

    Private _measurementType As McMeasurements.enumMMSTypes
    <CommandParameter()> _
    Public Property MeasurementType() As McMeasurements.enumMMSTypes
        Get
            Return _measurementType
        End Get
        Set(ByVal value As McMeasurements.enumMMSTypes)
            _measurementType = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a feature from the item most recently added to the matching container. Line-type
    ''' measures use the last line, area types use the last region and manual tags use the last
    ''' point; any other type passes no container. Returns Nothing when snapping or creation fails.
    ''' bSnapSubFeature becomes True only after a successful snap-to-circle.
    ''' </summary>
    Public Shared Function CreateFromGrObjFeature(ByVal md As McMMData, ByVal measType As McMeasurements.enumMMTypes, ByVal grObj As McGraphObj, ByRef bSnapSubFeature As Boolean) As McMMFeature
        Dim MMFeature As New McMMFeature(md)
        Dim s As String

        Select Case measType
            Case McMeasurements.enumMMTypes.mmttLine, McMeasurements.enumMMTypes.mmttPointToPoint, McMeasurements.enumMMTypes.mmttPolygonalLine
                ' SetStartIndex takes the point, line and region start indexes followed by three
                ' base counts, the same order CreateFromTool uses. With 5 lines already present,
                ' the new feature starts at line index 4.
                MMFeature.SetStartIndex(0, md.FeatureContainers(McMeasurements.enumMMFeatures.mmfLines).Count - 1, 0, 0, 0, 0)
                s = MMFeature.Create(measType, Nothing, md.FeatureContainers(McMeasurements.enumMMFeatures.mmfLines), Nothing, 0, md, False)
            Case McMeasurements.enumMMTypes.mmttPolygon, McMeasurements.enumMMTypes.mmttRectangle, McMeasurements.enumMMTypes.mmttCircle, McMeasurements.enumMMTypes.mmttEllipse
                ' With circle snapping, a snapped circle is created from the points and regions
                ' containers before the region index is read. A failed snap returns before any
                ' feature is created.
                If md.Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle Then
                    If Not md.CreateSnappedCircle(md.FeatureContainers(McMeasurements.enumMMFeatures.mmfPoints), md.FeatureContainers(McMeasurements.enumMMFeatures.mmfRegions), True) Then
                        Return Nothing
                    End If
                    bSnapSubFeature = True
                End If
                MMFeature.SetStartIndex(0, 0, md.FeatureContainers(McMeasurements.enumMMFeatures.mmfRegions).Count - 1, 0, 0, 0)
                s = MMFeature.Create(measType, Nothing, Nothing, md.FeatureContainers(McMeasurements.enumMMFeatures.mmfRegions), 0, md, False)
            Case McMeasurements.enumMMTypes.mmttManualTag
                MMFeature.SetStartIndex(md.FeatureContainers(McMeasurements.enumMMFeatures.mmfPoints).Count - 1, 0, 0, 0, 0, 0)
                s = MMFeature.Create(measType, md.FeatureContainers(McMeasurements.enumMMFeatures.mmfPoints), Nothing, Nothing, 0, md, False)
            Case Else
                s = MMFeature.Create(measType, Nothing, Nothing, Nothing, 0, md, False)
        End Select
        ' Create reports success with a non-empty string. Len of an empty or Nothing string is 0,
        ' so either one counts as failure.
        If Len(s) > 0 Then
            Return MMFeature
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Each CommandFlags assignment selects what the next CommandData read returns, so each flag
    ''' must be set right before its read. The tool's points, lines and regions are appended to the
    ''' measurement data's containers. The container sizes before appending become the sub-feature
    ''' start indexes, and the appended counts become the base counts used for rollback.
    ''' </summary>
    Public Shared Function CreateFromTool(ByVal md As McMMData, ByVal m_ActiveTool As McMeasurements.enumMMSTypes,
                            ByVal resPoints As McPoints, ByVal localActiveTool As IMcGraphToolServer,
                            Optional bResetToolContainers As Boolean = True) As McMMFeature

        Dim MMFeature As New McMMFeature(md)
        Dim s As String

        localActiveTool.CommandFlags(-1) = CmdFlags.aCmSetAllGrObjInArea
        Dim lLines As McLines = CType(localActiveTool.CommandData, McLines)

        localActiveTool.CommandFlags(-1) = CmdFlags.aCmSetAllGrObjInArea2
        Dim lRegions As McRegions = CType(localActiveTool.CommandData, McRegions)

        localActiveTool.CommandFlags(-1) = CmdFlags.aCmSetAllGrObjInArea_mcGrObjEx
        Dim obj As Object = localActiveTool.CommandData

        Dim nSubFeaturesP As Integer
        Dim nBaseFeaturesL As Integer
        Dim nBaseFeaturesP As Integer

        ' add is done here for compatibility with the original measurements manager
        ' sets start point and end in baseTools 
        ' Points first
        Dim mPoints As McPoints = md.FeatureContainers(McMeasurements.enumMMFeatures.mmfPoints)
        ' The count is captured before appending, so new items start there. For example, 3
        ' existing points plus 2 appended gives start 3 and base count 2.
        nSubFeaturesP = mPoints.Count
        nBaseFeaturesP = modGlobals.AppendFeatures(resPoints, mPoints, 0, -1, -1, False)
        ' lines then
        Dim Lines As McLines = md.FeatureContainers(McMeasurements.enumMMFeatures.mmfLines)
        Dim nSubFeaturesL As Integer = Lines.Count
        nBaseFeaturesL = modGlobals.AppendFeatures(lLines, Lines, 0, -1, -1, False)
        ' Regions - then
        Dim nSubFeaturesR As Integer

        Dim nBaseFeaturesR As Integer
        Dim regions As McRegions = md.FeatureContainers(McMeasurements.enumMMFeatures.mmfRegions)
        nSubFeaturesR = regions.Count
        ' Only the best-fit-circle tool passes True as the last AppendFeatures argument; all other
        ' tools pass False.
        If m_ActiveTool = McMeasurements.enumMMSTypes.mmtsBestFitCircle Then
            nBaseFeaturesR = modGlobals.AppendFeatures(lRegions, regions, 0, -1, -1, True)
        Else
            nBaseFeaturesR = modGlobals.AppendFeatures(lRegions, regions, 0, -1, -1, False)
        End If

        MMFeature.SetStartIndex(nSubFeaturesP, nSubFeaturesL, nSubFeaturesR, nBaseFeaturesP, nBaseFeaturesL, nBaseFeaturesR)

        ' The tool enumeration value is cast directly into the measurement-type enumeration.
        s = MMFeature.Create(CType(m_ActiveTool, McMeasurements.enumMMTypes), mPoints, Lines, regions, obj, md, False)
        ' Without a reset, the feature is returned whatever Create reported, and the appended
        ' items and tool containers are left as they are.
        If Not bResetToolContainers Then Return MMFeature
        ' The tool's own containers are cleared, so the next use of the tool starts empty.
        If resPoints IsNot Nothing Then resPoints.Reset()
        If lLines IsNot Nothing Then lLines.Reset()
        If lRegions IsNot Nothing Then lRegions.Reset()

        If Len(s) > 0 Then Return MMFeature

        ' After a failed creation, the items appended above are removed by their counts, so the
        ' containers go back to their earlier sizes.
        modGlobals.RemoveLastFeatures(mPoints, nBaseFeaturesP)
        modGlobals.RemoveLastFeatures(Lines, nBaseFeaturesL)
        modGlobals.RemoveLastFeatures(regions, nBaseFeaturesR)
        Return Nothing

    End Function
    ''' <summary>
    ''' Creates a new mm feature when an overlay tool has been used to create a new overlay
    ''' </summary>
    Public Shared Function FromTool(ByVal md As McMMData, ByVal measType As McMeasurements.enumMMSTypes,
                                    ByVal resPoints As McPoints, ByVal localActiveTool As IMcGraphToolServer) As AddCommand

        Dim MMeas As McMMFeature
        ' The tool containers are reset here, so a Nothing result means the appended features were
        ' already rolled back.
        MMeas = AddCommand.CreateFromTool(md, measType, resPoints, localActiveTool, True)

        If MMeas Is Nothing Then Return Nothing
        Dim bSnapSubFeature As Boolean = False
        ' Computed before Add so it reflects whether the data held no measurement before this one.
        Dim bIsFirstMeasure As Boolean = (md.Features.Count = 0)

        ' The backup is pushed before Add, so undoing restores the state without the new
        ' measurement.
        md.PushBackupMeasurements(LocalString("Measurement created"), False)
        md.Add(MMeas)
        Dim cmd = New AddCommand
        cmd.Input.Value = md.Image
        cmd.MeasurementType = measType
        ' bSnapSubFeature is False here, so snapping is recorded only if SetCommandParameters
        ' turns it on through m_bAdjustNextObject.
        cmd.SetCommandParameters(md, MMeas, bSnapSubFeature)
        cmd.OnAfterCreate(md, MMeas, bIsFirstMeasure)

        cmd.Output.Value = MMeas.MainSubFeatures
        md.SaveLastValidXML()
        ' current command has just been executed from recorded command
        Return cmd

    End Function
    ''' <summary>
    ''' Fills the recorded parameters from a created feature. The feature's points are read as boxed
    ''' SINGLEPOINT values and converted to PointF. Snap options are copied from md.Options only
    ''' when snapping applies, and the feature name is taken last. bSnapSubFeature is ByRef, so
    ''' callers see it when it is forced to True.
    ''' </summary>
    Protected Sub SetCommandParameters(ByVal md As McMMData, ByVal MMeas As McMMFeature, ByRef bSnapSubFeature As Boolean)
        Dim sph As Object = Nothing
        MMeas.GetPoints(sph)
        Dim ptlist As New List(Of PointF)
        ' Each element returned by GetPoints must be a SINGLEPOINT, or the CType conversion
        ' throws.
        For Each mObj As Object In sph
            Dim p1 As SINGLEPOINT
            p1 = CType(mObj, SINGLEPOINT)
            ptlist.Add(New PointF(p1.x, p1.y))
        Next
        Points = ptlist

        If m_bAdjustNextObject AndAlso MMeas.AllSubFeatures.Count > 0 Then
            bSnapSubFeature = True
        End If
        SnapFeature = bSnapSubFeature
        If SnapFeature Then
            Dim sf = MMeas.AllSubFeatures(0)
            ' Snap flags are set on the first sub-feature only, matching the sub-feature that
            ' OnAfterCreate and OnExecuted adjust.
            sf.SetSnapFlags(True, "")
            With md.Options
                SnapOptions.SnapToImage = .SnapToImage
                SnapOptions.SnapRadius = .SnapRadius
                SnapOptions.CaliperMatchLength = .CaliperMatchLength
                SnapOptions.CaliperWidth = .CaliperWidth
            End With
        End If

        FeatureName = MMeas.Name
    End Sub
    ''' <summary>
    ''' Creates a new Add commmand from a grahp object when the user has created a new overlay and a new measurement has to be created.
    ''' This command is executed when the user releaases the mouse button (or clicks for multiple points tools) and is recorded into the command history.
    ''' The AddCommand created will be used to record all parameters of the new measurement to be created
    ''' </summary>
    Public Shared Function FromFeature(ByVal md As McMMData, ByVal measType As McMeasurements.enumMMSTypes,
                                       ByVal grobj As McGraphObj, ByVal bRecord As Boolean) As AddCommand

        ' bRecord decides whether notification, OnAfterCreate and SaveLastValidXML run now.
        ' Without it, the first-measure flag is kept in _noData so that CreationComplete can
        ' finish the same steps later.
        Dim bSnapSubFeature As Boolean = False
        Dim bIsFirstMeasure As Boolean = (md.Features.Count = 0)

        ' The graphic object itself is not read; CreateFromGrObjFeature takes the geometry from
        ' the last item in the measurement data's containers.
        Dim MMeas As McMMFeature = CreateFromGrObjFeature(md, CType(measType, McMeasurements.enumMMTypes), grobj, bSnapSubFeature)
        If MMeas Is Nothing Then Return Nothing
        md.PushBackupMeasurements(LocalString("Measurement created"), False)
        md.Add(MMeas)
        If bRecord Then
            md.NotifyMeasurementCreated(MMeas)
        End If

        Dim cmd = New AddCommand
        cmd.Input.Value = md.Image
        cmd.MeasurementType = measType
        cmd.SetCommandParameters(md, MMeas, bSnapSubFeature)
        cmd._noData = bIsFirstMeasure
        If bRecord Then
            cmd.OnAfterCreate(md, MMeas, bIsFirstMeasure)
        End If
        cmd.Output.Value = MMeas.MainSubFeatures
        If bRecord Then
            md.SaveLastValidXML()
        End If
        ' current command has just been executed from recorded command
        Return cmd
    End Function

    ''' <summary>
    ''' Finishes a creation that FromFeature started with bRecord False. OnAfterCreate gets Nothing
    ''' as the feature, so its auto-adjust step is skipped. Output.Value must hold a McMMSubFeature,
    ''' whose parent is then announced as created. When Output is empty, nothing is announced.
    ''' </summary>
    Friend Sub CreationComplete(ByVal md As McMMData)
        OnAfterCreate(md, Nothing, _noData)
        md.SaveLastValidXML()
        Dim msf As McMMSubFeature = Me.Output.Value
        If msf Is Nothing Then Return
        md.NotifyMeasurementCreated(msf.Parent)
    End Sub
    ''' <summary>
    ''' Image coordinates recorded for the measurement; OnExecuted turns them back into SINGLEPOINT
    ''' values.
    ''' </summary>
    Private _Points As List(Of PointF) = New List(Of PointF)
    <CommandParameter()> _
    Public Property Points() As List(Of PointF)
        Get
            Return _Points
        End Get
        Set(ByVal value As List(Of PointF))
            _Points = value
        End Set
    End Property

    Private _featureName As String
    <CommandParameter()> _
    Public Property FeatureName() As String
        Get
            Return _featureName
        End Get
        Set(ByVal value As String)
            _featureName = value
        End Set
    End Property

    Private _SnapFeature As Boolean = False
    <CommandParameter()> _
    Public Property SnapFeature() As Boolean
        Get
            Return _SnapFeature
        End Get
        Set(ByVal value As Boolean)
            _SnapFeature = value
        End Set
    End Property

    Private _snapOptions As SnapOptionsCommand
    <CommandParameter()> _
    Public Property SnapOptions() As SnapOptionsCommand
        Get
            ' Created on first read, so the getter never returns Nothing.
            If _snapOptions Is Nothing Then
                _snapOptions = New SnapOptionsCommand
            End If
            Return _snapOptions

        End Get
        Set(ByVal value As SnapOptionsCommand)
            ' Stores the result of value.Clone rather than the given instance.
            _snapOptions = CType(value.Clone, SnapOptionsCommand)
        End Set
    End Property


    ''' <summary>
    ''' Shared post-creation steps. When snapping, the first sub-feature is auto-adjusted. The snap
    ''' region is then deleted, the image is marked modified, global auto-adjust is turned off and,
    ''' for the first measurement only, the data table may open. Parents are marked dirty, spatial
    ''' calibration is checked and the data table is refreshed.
    ''' </summary>
    Private Sub OnAfterCreate(ByVal md As McMMData, ByVal MMFeature As McMMFeature, ByVal bNoData As Boolean)
        If SnapFeature AndAlso Not MMFeature Is Nothing AndAlso MMFeature.AllSubFeatures.Count > 0 Then
            Dim sf As McMMSubFeature
            sf = MMFeature.AllSubFeatures(0)
            sf.AutoAdjust(False)
        End If
        gManualMeasurements.DeleteSnapRegion()

        Dim bShowAfterData As Boolean

        ' The table opens only when this is the first measurement, AutoShowDataTable is on and the
        ' data table has not already been shown automatically. True, True and False give True; any
        ' other combination gives False.
        bShowAfterData = (bNoData AndAlso (md.Options.AutoShowDataTable And Not m_AutoShowDataTableExecuted))

        md.SetImageModified(md.Options.SaveMeasToFile, True)
        modGlobals.SetCurAutoAdjust(False)
        If bShowAfterData Then
            OpenDataTable()
        End If
        md.SetDirtyParents()
        md.CheckSpatialCalibration()
        md.UpdateDataTable(CType(4097, McMMData.enumSFDirtyFlags))
    End Sub
    ''' <summary>
    ''' True when the measurement data held no features before FromFeature created this measurement.
    ''' </summary>
    Private _noData As Boolean

    ''' <summary>
    ''' Two parameters get custom code. SnapOptions is written as nested parameter code under
    ''' InstanceName.SnapOptions, but only when SnapFeature is set and the property is visible.
    ''' Points is written as one New List line plus one Add line per point, indented by one extra
    ''' tab, so two points produce three lines. Every other parameter is written by the base class.
    ''' </summary>
    Public Overrides Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = 0)
        If p.Name = "SnapOptions" Then
            If SnapFeature Then
                Dim subCommand As McCommandExtended = CType(CallByName(Me, p.Name, CallType.Get), McCommandExtended)
                If subCommand IsNot Nothing AndAlso Me.GetPropertyDescriptor(p.Name).Visible Then
                    subCommand.InstanceName = InstanceName & "." & p.Name
                    subCommand.SaveParametersAsCode(writer, tabs, CType(0, McCommand.RecordingFlags))
                End If
            End If
        ElseIf p.Name = "Points" Then
            If _Points IsNot Nothing Then
                With writer
                    tabs &= vbTab
                    .WriteLine(tabs & "{0}.{1} = New System.Collections.Generic.List(Of System.Drawing.PointF)", InstanceName, p.Name)
                    For Each pt As PointF In _Points
                        .WriteLine(tabs & "{0}.{1}.Add({2})", InstanceName, p.Name, Me.ValueToCodeString(pt, Flags))
                    Next
                End With
            End If
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    ''' <summary>
    ''' WithEvents lets MeasurementCreated be handled. Assigning Nothing detaches the handler.
    ''' </summary>
    Private WithEvents _interactiveMD As McMMData

    Public Overrides Sub OnRunning()
        ' The measurement data is armed only for interactive runs with a non-zero default script
        ' priority. Its active tool becomes the tool matching MeasurementType, so the user draws
        ' the measurement.
        If McScript.DefaultPriority <> CType(0, TaskPriority) AndAlso Me.Interactive Then
            _interactiveMD = GetInteractiveMD()
            If _interactiveMD IsNot Nothing Then
                _interactiveMD.ActiveTool = CType(MeasurementType, McMeasurements.enumMMTools)
            End If
        End If
        MyBase.OnRunning()
    End Sub

    ''' <summary>
    ''' Fires when the user finishes drawing. Clearing the field stops further events from that
    ''' data. Interaction ends, and Output receives the new feature's main sub-features, which
    ''' OnExecuted then treats as already created.
    ''' </summary>
    Private Sub _interactiveMD_MeasurementCreated(ByVal newFeature As McMMFeature) Handles _interactiveMD.MeasurementCreated
        _interactiveMD = Nothing
        Me.IsInteracting = False
        Output.Value = newFeature.MainSubFeatures
    End Sub

    ''' <summary>
    ''' Replays a recorded creation. An interactive run that already filled Output is skipped. The
    ''' recorded points become a SINGLEPOINT array; empty Points gives a zero-length array, because
    ''' 0 To -1 declares no elements. AddFeatureFromPoints may set nIndex to pick one sub-feature as
    ''' Output. Otherwise the main sub-features are used.
    ''' </summary>
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md Is Nothing Then
            Return
        End If
        'if has output it has already been created: this is a modify command
        If Interactive AndAlso Output.Value IsNot Nothing Then
            Return
        End If

        Dim ptList(0 To Points.Count - 1) As SINGLEPOINT

        For p As Integer = 0 To Points.Count - 1
            ptList(p).x = Points.Item(p).X
            ptList(p).y = Points.Item(p).Y
        Next
        ' Evaluated before the feature is added, for the same first-measurement check as the
        ' factories.
        Dim bIsFirstMeasure As Boolean = (m_md.Features.Count = 0)
        Dim newFeat As McMMFeature
        Dim nIndex As Integer = -1
        newFeat = m_md.AddFeatureFromPoints(MeasurementType, ptList, nIndex)
        If Not newFeat Is Nothing Then
            ' An empty recorded name keeps the name the data assigned to the new feature.
            If Not String.IsNullOrEmpty(FeatureName) Then
                newFeat.SetNewName(FeatureName)
            End If

            If SnapFeature AndAlso newFeat.AllSubFeatures.Count > 0 Then
                Dim sf As McMMSubFeature
                sf = newFeat.AllSubFeatures(0)
                sf.SetSnapFlags(SnapOptions)
            End If
            OnAfterCreate(m_md, newFeat, bIsFirstMeasure)
            ' ShouldBackup decides whether the last valid XML state is saved after the replay.
            If ShouldBackup Then m_md.SaveLastValidXML()
            If nIndex >= 0 Then
                Output.Value = newFeat.AllSubFeatures(nIndex)
            Else
                Output.Value = newFeat.MainSubFeatures
            End If
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    ''' <summary>
    ''' Pushes the undo backup before execution. When no measurement data is available, Status is
    ''' set to a fixed task status code instead.
    ''' </summary>
    Protected Overrides Sub OnSaveUndoState(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md IsNot Nothing Then
            m_md.PushBackupMeasurements(LocalString("Measurement created"), False)
        Else
            Me.Status = CType(4, McCommand.TaskStatus)
        End If
    End Sub

End Class
''' <summary>
''' Command to execute when a user wants to modify the coordinates of a measurement
''' </summary>
<InteractionType(InteractionFlags.MouseResponsiveDrag)> _
Public Class ModifyFeatureCommand
    Inherits AddCommand
    Public Sub New()
        Me.New(Nothing)
    End Sub
    ''' <summary>
    ''' MeasurementType and SnapOptions are hidden, so only points and name remain visible
    ''' parameters of a move.
    ''' </summary>
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
        Me.GetPropertyDescriptor("MeasurementType").Visible = False
        Me.GetPropertyDescriptor("SnapOptions").Visible = False
        Me.GetPropertyDescriptor("SnapOptions").Visible = False
    End Sub
    ''' <summary>
    ''' The existing sub-feature to move. It is listed before the image in GetInputArguments.
    ''' </summary>
    Public Property Input2 As New McCommandInputArgument(Of McMMSubFeature)(Me, True)
    Public Overloads Sub [Run](ByVal inp2 As McMMSubFeature, ByVal input As Object, ByRef output As McMMSubFeature)
        Me.OnRunning()
        Me.Input.Value = input
        Me.Input2.Value = inp2
        MyBase.Run()
        output = Me.Output.Value
    End Sub
    Public Overrides Function GetInputArguments() As System.Collections.Generic.List(Of McCommandInputArgument)
        Dim res As New List(Of McCommandInputArgument)
        res.Add(Input2)
        res.Add(Input)
        Return res
    End Function
    ''' <summary>
    ''' Captures an existing sub-feature's current points. FeatureName is then overwritten with the
    ''' sub-feature's own name rather than its parent's. Output is preset to the same sub-feature.
    ''' </summary>
    Shared Function FromSubFeature(ByVal md As McMMData, ByVal sf As McMMSubFeature) As ModifyFeatureCommand
        Dim cmd As New ModifyFeatureCommand
        cmd.Input.Value = md.Image
        cmd.Input2.Value = sf
        cmd.SetCommandParameters(md, sf.Parent, False)
        cmd.FeatureName = sf.Name
        cmd.Output.Value = sf
        Return cmd
    End Function
    ''' <summary>
    ''' Recall has already modified 
    ''' </summary>
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        ' m_md is cleared at the end of every run that passes this check, whether or not Input2
        ' held a sub-feature.
        If m_md Is Nothing Then
            Return
        End If
        Dim sfName As String = FeatureName
        Dim sf As McMMSubFeature = Input2.Value
        If sf IsNot Nothing Then

            Dim ptList(0 To Points.Count - 1) As SINGLEPOINT
            For p As Integer = 0 To Points.Count - 1
                ptList(p).x = Points.Item(p).X
                ptList(p).y = Points.Item(p).Y
            Next
            ' Points are applied to the parent feature, and then the sub-feature and its parent
            ' are rebuilt from them.
            sf.Parent.SetPoints(ptList)
            sf.Name = FeatureName
            ' Rebuilds all and Parent or measurement
            m_md.RebuildSubFeature(sf)
            Output.Value = sf
            If ShouldBackup Then m_md.SaveLastValidXML()
            m_md.SetImageModified(modGlobals.m_Options.SaveMeasToFile, True)
            ' Interactive moves finish with the selection tool active and the moved sub-feature
            ' selected.
            If Interactive Then
                m_md.ActiveTool = McMeasurements.enumMMTools.mmtSelectionTool
                sf.Selected = True
            End If
        End If
        m_md = Nothing
    End Sub

    ''' <summary>
    ''' Same undo step as creation, but with its own undo label.
    ''' </summary>
    Protected Overrides Sub OnSaveUndoState(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If m_md IsNot Nothing Then
            m_md.PushBackupMeasurements(LocalString("Measurement moved"), False)
        Else
            Me.Status = CType(4, McCommand.TaskStatus)
        End If
    End Sub

End Class

''' <summary>
''' Resolves an input value into a sub-feature of the active image's measurements. ValidateInput
''' always accepts, so a Nothing input reaches OnExecuted, which sets Output to Nothing and marks
''' the command as not recordable.
''' </summary>
Public Class DefineVariableCommand
    Inherits OneInputOneOutputCommand(Of Object, McMMSubFeature)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub
    Protected Overrides Function ValidateInput() As Boolean
        Return True
    End Function

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If Input.Value Is Nothing Then
            Output.Value = Nothing
            IsRecordable = False
        Else
            Dim md As McMMData

            md = modGlobals.GetMD(Me.Application.ActiveImage, True)
            If Not md Is Nothing Then
                ' The active image's measurement data is requested with True as the second GetMD
                ' argument, and the sub-feature is looked up by the input value.
                Output.Value = md.SubFeature(Input.Value)
            End If
            ' No measurement data, or no match for the key, raises ArgumentException naming the
            ' input, so the command never ends with a silently empty result.
            If Output.Value Is Nothing Then
                Throw New ArgumentException(String.Format("Measurement {0} doesn't exist on active image", Input.Value.ToString))
            End If
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
