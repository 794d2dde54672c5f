' Adds manual measurement tools to the host application as a COM-registered add-in. It connects
' through IDTExtensibility2, registers itself as a data provider and ribbon extension, and follows
' the active window, view and image through WithEvents handlers. Mouse events from the active
' window or view draw crosshair, snap-marker and snap-region overlays, and schedule a delayed
' tooltip for the sub-feature under the cursor. Interface calls such as Add, Selection, DeleteAll
' and export mostly go to the per-image McMMData returned by GetMD or GetActMD, and changes are
' announced through the shared LocalEvents object. Measurements are written to an image file tag
' on save and read back on open, and the spatial calibration can be derived from a measured
' feature, an automatic pixel size or a line used as the X axis.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Operations
Imports QuavoFen.Controls.Common.Vb

Imports DevComponents.DotNetBar

''' <summary>
''' The ProgId string is the same key that ThisAddin looks up in the host's AddIns collection, so
''' the two must change together.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
<System.Runtime.InteropServices.ProgId("QuavoFen.Addins.Measurements.McMeasurements")> _
<System.Runtime.InteropServices.Guid("12A0C6A3-ACEB-4fc7-8BE3-B004E5EE7F35")> _
Public Class McMeasurements
   Implements IMcDataProvider
   Implements IMcMeasurements
   Implements Extensibility.IDTExtensibility2
   Implements IRibbonExtensibility

   Private Declare Ansi Function SetCapture Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
   Private Declare Ansi Function ReleaseCapture Lib "user32.dll" () As Boolean

   ''' <summary>
   ''' The values run 1 to 3, and ShowMeasurements passes the chosen flag to the active data
   ''' unchanged.
   ''' </summary>
   Public Enum enumShowMeasFlags
      smfShowAll = 1
      smfShowSel
      smfHideSel
   End Enum

   ''' <summary>
   ''' Explicit values restart the implicit count, so the members are not in numeric order. A tool
   ''' shares its number with the enumMMTypes member for the same shape (Line = 2, Circle = 7,
   ''' Ellipse = 32), which is what lets ActiveTool cast between the two enums. Each Auto variant is
   ''' its base tool plus 256: 260 = 4 + 256 and 262 = 6 + 256. SetDefaultGroupItem ORs in that same
   ''' 256 bit when AutoTrace is on.
   ''' </summary>
   Public Enum enumMMTools
      mmtNoTool
      mmtSelectionTool
      mmtLine
      mmtPointToPoint
      mmtPolygonalLine
      ''' <summary>
      ''' Only polygonal line and polygon have an Auto form. This is why SetDefaultGroupItem adds
      ''' the 256 bit only in those two branches.
      ''' </summary>
      mmtPolygonalLineAuto = 260
      mmtPolygon = 6
      mmtPolygonAuto = 262
      mmtCircle = 7
      mmtBestFitCircle
      mmtPitchWithLine
      mmtAngle
      mmtManualTag = 12
      mmtBestFitLine
      mmtBestFitArc = 25
      mmtAngleBetweenLines = 11
      mmtDistBetweenCenters = 26
      mmtMinDist
      mmtMaxDist
      mmtFirstPt
      mmtLastPt
      mmtCenterPt
      mmtEllipse
      mmtRectangle
      mmtSplitTool
      mmtSplitApply
      mmtIncrementalDistance = 39
   End Enum

   ''' <summary>
   ''' These identifiers mix drawing tools with commands. From mmtlCircle = 7 the implicit count
   ''' gives mmtDeleteSel 14, mmtBestFitArc 25 and mmtIncrementalDistance 39, which puts the
   ''' derived-measurement buttons on the same numbers as enumMMTypes and enumMMDTypes. mmtLast
   ''' aliases the final member, so it gives the highest button value.
   ''' </summary>
   Public Enum enumMMTypesButtons
      mmtlNoTool
      mmtlSelectionTool
      mmtlLine
      mmtlPointToPoint
      mmtlPolygonalLine
      mmtlPolygon = 6
      ''' <summary>
      ''' This member is listed after mmtlPolygon but numbered 5, filling the slot between
      ''' mmtlPolygonalLine (4) and mmtlPolygon (6). mmtlCircle then restarts the count explicitly
      ''' at 7.
      ''' </summary>
      mmtlFreehandTrace = 5
      mmtlCircle = 7
      mmtlBestFitCircle
      mmtlPitchWithLine
      mmtlAngle
      mmtlAngleBetweenLines
      mmtlManualTag
      mmtlBestFitLine
      ''' <summary>
      ''' Command buttons start here at 14, right after the last drawing tool, mmtlBestFitLine (13).
      ''' </summary>
      mmtDeleteSel
      mmtDeleteAll
      mmtOptions
      mmtLoad
      mmtSave
      mmtSend
      mmtStats
      mmtShowAll
      mmtShowSel
      mmtHideSel
      mmtArchive
      mmtBestFitArc
      mmtDistBetweenCenters
      mmtMinDist
      mmtMaxDist
      mmtFirstPt
      mmtLastPt
      mmtCenterPt
      mmtlEllipse
      mmtlRectangle
      mmtlSplitTool
      mmtlSplitApply
      mmtMerge
      mmtGrow
      mmtShrink
      mmtIncrementalDistance
      mmtLock
      mmtCalibrate
      mmtFilter
      mmtPropagateTags
      mmtUnDo
      mmtRedo
      mmtAttachTag
      mmtRemoveAttachedTag
      mmtName
      mmtNewName
      mmtMorpho
      mmtWatershed
      mmtDelete
      mmtProperties
      mmtMeasure
      mmtPushApart
      mmtInFill
      mmtInFillObj
      mmtLast = mmtInFillObj
   End Enum

   ''' <summary>
   ''' These are measurement type codes, numbered to match the tools in enumMMTools.
   ''' SetDefaultGroupItem compares m_ActiveToolMM against these members, and m_pImages_Activate
   ''' casts the same value back to enumMMTools.
   ''' </summary>
   Public Enum enumMMTypes
      mmttNone = 0
      mmttLine = 2
      mmttPointToPoint
      mmttPolygonalLine
      mmttPolygon = 6
      mmttCircle
      mmttBestFitCircle
      mmttPitchWithLine
      mmttAngle
      mmttAngleBetweenLines
      mmttManualTag
      mmttBestFitLine
      ''' <summary>
      ''' Ellipse and Rectangle take 32 and 33, the same numbers as mmtEllipse and mmtRectangle in
      ''' enumMMTools.
      ''' </summary>
      mmttEllipse = 32
      mmttRectangle
      mmttIncrementalDistance = 39
      ' The derived measurements, at the values of their buttons in enumMMTypesButtons.
      mmttBestFitArc = 25
      mmttCenterDistance = 26
      mmttMinimumDistance = 27
      mmttMaximumDistance = 28
      mmttFirstPoint = 29
      mmttLastPoint = 30
      mmttCentroidPoint = 31
      ''' <summary>
      ''' The value 1 matches mmtSelectionTool, and mmttSplit = 34 matches mmtSplitTool. This keeps
      ''' the cast in the ActiveTool setter consistent for the non-drawing tools as well.
      ''' </summary>
      mmttSelect = 1
      mmttSplit = 34
      ''' <summary>
      ''' mmttStar starts an implicit run, so FlowPattern through Direction take 41 to 46.
      ''' </summary>
      mmttStar = 40
      mmttFlowPattern
      mmttVelocity
      mmttVelocityX
      mmttVelocityY
      mmttMagnitude
      mmttDirection
   End Enum

   ''' <summary>
   ''' These are the shape codes accepted by Add. The implicit run from 2 gives Polygon 6 and Circle
   ''' 7, the same numbers as in enumMMTypes, and FreehandTrace takes 5 here.
   ''' </summary>
   Public Enum enumMMSTypes
      mmtsLine = 2
      mmtsPointToPoint
      mmtsPolygonalLine
      mmtsFreehandTrace
      mmtsPolygon
      mmtsCircle
      mmtsBestFitCircle
      mmtsPitchWithLine
      mmtsAngle
      mmtsManualTag = 12
      mmtsBestFitLine
      mmtsBestFitArc = 25
      mmtsEllipse = 32
      mmtsRectangle
      mmstPoint = mmtsManualTag ' a legacy .tag file's point is a manual tag
   End Enum
   Public Enum enumMMSelTypes
      mcmmsfAddWithReset = 0 'Reset the current selection prior executing the add command
      mcmmsfAdd = 1 'Add subfeature to selection without reseting the current selection
      mcmmsfSubtract = -1 'Remove subfeature from selection
   End Enum

   ''' <summary>
   ''' This is the index passed to FeatureContainers to pick the points, lines or regions container
   ''' of the active data.
   ''' </summary>
   Public Enum enumMMFeatures
      mmfPoints = 0
      mmfLines = 1
      mmfRegions = 2
   End Enum

   ''' <summary>
   ''' Each derived-measurement code equals the enumMMTools value for the same tool, for example
   ''' mmtdMinDist = 27 = mmtMinDist.
   ''' </summary>
   Public Enum enumMMDTypes
      mmtdAngleBetweenLines = 11
      mmtdDistBetweenCenters = 26
      mmtdMinDist = 27
      mmtdMaxDist = 28
      mmtdFirstPt = 29
      mmtdLastPt = 30
      mmtdCenterPt = 31
      mmtdIncrementalDistance = 39
   End Enum
   ''' <summary>
   ''' GetViewData accepts exactly these four values and passes them unchanged to the data table's
   ''' GetData.
   ''' </summary>
   Public Enum enumDVTypes
      mcmmDataTableActive = 0
      mcmmDataTableItems = 4
      mcmmDataTableStats = 5
      mcmmDataTableAll = 6
   End Enum

   ''' <summary>
   ''' XML export goes through the active data's ExportData. CSV, text and HTML take their text from
   ''' the DataTable window object.
   ''' </summary>
   Public Enum mcDataExportFlags
      mcdeXML
      mcdeCSV
      mcdeText
      mcdeHTML
   End Enum

   ''' <summary>
   ''' This caches the Schema property. It is filled once from the adapter and reused on later
   ''' reads.
   ''' </summary>
   Private _ds As DataSet
   ''' <summary>
   ''' The string is assembly-qualified, so Type.GetType in DataAdapter can resolve it from the
   ''' named assembly rather than only the calling one.
   ''' </summary>
   Public ReadOnly Property DataAdapterClassName As String Implements IMcDataProvider.DataAdapterClassName
      Get
         Return "QuavoFen.Addins.Measurements.DataAdapter, QuavoFen.Addins.Measurements"
      End Get
   End Property

   Public ReadOnly Property DataAdapter As IDataAdapter Implements IMcDataProvider.DataAdapter
      Get
         ' Every read creates a new adapter instance. Because Type.GetType is called with
         ' throwOnError False, an unresolvable name returns Nothing instead of raising.
         Dim t As Type = Type.GetType(DataAdapterClassName, False)
         If t IsNot Nothing Then
            Return CType(Activator.CreateInstance(t), IDataAdapter)
         End If
         Return Nothing
      End Get
   End Property

   Public ReadOnly Property DisplayName As String Implements IMcDataProvider.DisplayName
      Get
         Return My.Resources.Measurements
      End Get
   End Property
   ''' <summary>
   ''' This constant also serves as the workspace-menu key in UpdateMeasMenu and as the text, passed
   ''' through LocalString, that heads the hover tooltip.
   ''' </summary>
   Private Const m_DataWindowName As String = "Measurements"
   Public ReadOnly Property Name As String Implements IMcDataProvider.Name
      Get
         Return m_DataWindowName
      End Get
   End Property

   Public Sub RefreshSchema(ByVal selData As McSelectedData, Optional ByVal Flags As IMcDataProvider.eSchemaAction = 0) Implements IMcDataProvider.RefreshSchema
   End Sub

   Public ReadOnly Property TemplateDataSet As DataSet Implements IMcDataProvider.TemplateDataSet
      Get
         Return Nothing
      End Get
   End Property

   ''' <summary>
   ''' The schema is built with SchemaType.Source only on the first read. ActiveSchema, by contrast,
   ''' builds a fresh mapped schema on every call.
   ''' </summary>
   Public ReadOnly Property Schema As DataSet Implements IMcDataProvider.Schema
      Get
         If _ds Is Nothing Then
            _ds = New DataSet()
            DataAdapter.FillSchema(_ds, SchemaType.Source)
         End If
         Return _ds
      End Get
   End Property
   ''' <summary>
   ''' A Nothing column asks for the provider's own description. Otherwise the column name has its
   ''' statistics suffix stripped, so a statistics column still resolves to the descriptor of its
   ''' base measurement. Unknown names other than ObjectView return an empty string.
   ''' </summary>
   Public Function GetDataColumnDescription(ByVal col As DataColumn) As String Implements IMcDataProvider.GetDataColumnDescription
      If (col Is Nothing) Then
         Return My.Resources.CountSizeAndManualMeasurementsData
      End If

      Dim md As MeasDescriptor
      If Options.AllMeasurements.ContainsKey(StatUtils.StripColStatsSuffix(col.ColumnName)) Then
         md = Options.AllMeasurements(StatUtils.StripColStatsSuffix(col.ColumnName))
         Return md.Description
      End If

      Select Case col.ColumnName
         Case "ObjectView"
            Return "Object View of the feature."
         Case Else
            Return ""
      End Select
   End Function
   ''' <summary>
   ''' The second argument to GetCartoon is the inverse of bBigElseSmall. The default False
   ''' therefore passes True, and the small cartoon is requested.
   ''' </summary>
   Public Function GetDataColumnImage(ByVal col As DataColumn,
      Optional ByVal bBigElseSmall As Boolean = False) As System.Drawing.Image Implements IMcDataProvider.GetDataColumnImage
      If (col Is Nothing) Then
         Return My.Resources.geometry_gear_32
      End If

      Dim md As MeasDescriptor
      If Options.AllMeasurements.ContainsKey(StatUtils.StripColStatsSuffix(col.ColumnName)) Then
         md = Options.AllMeasurements(StatUtils.StripColStatsSuffix(col.ColumnName))
         Return Globals.GetCartoon(md, Not bBigElseSmall)
      End If

      Select Case col.ColumnName
         Case "ObjectView"
            Return My.Resources.ObjectWindow_32
         Case Else
            Return Nothing
      End Select
   End Function

   Public Event CollectData(
      obj As IMcDataProvider) Implements IMcDataProvider.CollectData
   ''' <summary>
   ''' Raises CollectData with this instance as the provider argument.
   ''' </summary>
   Public Sub OnCollectData()
      RaiseEvent CollectData(Me)
   End Sub

   ''' <summary>
   ''' selData is not consulted. Every caller gets a newly filled, mapped schema that it owns.
   ''' </summary>
   Public ReadOnly Property ActiveSchema(
      Optional ByVal selData As McSelectedData = Nothing) As DataSet Implements IMcDataProvider.ActiveSchema
      Get
         Dim ds As New DataSet()
         DataAdapter.FillSchema(ds, SchemaType.Mapped)
         Return ds
      End Get
   End Property
   ''' <summary>
   ''' These calibration collections are held WithEvents so their Changed handlers fire.
   ''' m_pImages_Activate and Class_Terminate_Renamed set them to Nothing, which detaches the
   ''' handlers.
   ''' </summary>
   Private WithEvents l_SpatialCalibs As McSpatialCalibs
   Private WithEvents l_IntensityCalibs As McIntensityCalibs

   Private WithEvents m_ActWindow As McWindow 'Active window local variable.
   Private WithEvents m_ActImage As McImage
   Private WithEvents m_ActView As McView 'Active view local variable.
   Private m_DrawSnapRegion As Boolean
   ''' <summary>
   ''' OnConnection attaches the sink to the engine and OnDisconnection detaches it. Its
   ''' SpecialNotify handler rebuilds the measurement list.
   ''' </summary>
   Public WithEvents McEngineNotifySink As McNotifySink

   ''' <summary>
   ''' Finds the running instance through the host's AddIns collection. It can do so only after
   ''' OnConnection has set AddIn.Object to Me.
   ''' </summary>
   Public Shared ReadOnly Property ThisAddin As McMeasurements
      Get
         Return CType(McApplication.ThisApplication.AddIns.ItemObject(
            "QuavoFen.Addins.Measurements.McMeasurements"),
                      McMeasurements)
      End Get
   End Property

   ''' <summary>
   ''' When the active image has measurement data, the getter first copies that data's tool into
   ''' m_ActiveToolMM and reports it. Without data it reports mmtNoTool but leaves the cached field
   ''' as it was.
   ''' </summary>
   Public Property ActiveTool As enumMMTools
      Get
         If GetActMD(False) IsNot Nothing Then
            m_ActiveToolMM = GetActMD().ActiveTool
         Else
            Return enumMMTools.mmtNoTool
         End If
         Return CType(m_ActiveToolMM, enumMMTools)
      End Get
      Set(ByVal Value As enumMMTools)
         Try
            ' prev comes from the cached field, not from the getter. The comparison is therefore
            ' against the last tool this class recorded, even after the data's tool has been set
            ' just below.
            Dim prev As enumMMTools = CType(m_ActiveToolMM, enumMMTools)
            If GetActMD() IsNot Nothing Then
               GetActMD().ActiveTool = Value
            End If
            ' The data's tool is updated before this check. Setting the same tool again still
            ' reaches the data but skips the group-default and toolbar refresh below. ToggleTool
            ' relies on this when it passes through mmtNoTool to force a restart.
            If (prev = Value) Then
               Return
            End If
            m_ActiveToolMM = CType(Value, enumMMTypes)
            SetDefaultGroupItem()
            UpdateToolBarButtons()
         Catch e1 As Exception
            g_pApp.ShowError("Error in procedure ActiveTool of Class Module McMeasurements",
                             e1)
         End Try
      End Set
   End Property
   Private m_ActiveToolMM As enumMMTypes
   Private s_bInitialized As Boolean
   Private m_StartUpCompleted As Boolean
   ''' <summary>
   ''' Remembers the last used tool of each button group (line, polygon, circle) in the options. For
   ''' example, the polygon tool with AutoTrace on stores 6 Or 256 = 262, which is mmtPolygonAuto.
   ''' Tools outside these cases leave the group defaults untouched.
   ''' </summary>
   Private Sub SetDefaultGroupItem()
      With m_Options
         Select Case m_ActiveToolMM
            Case enumMMTypes.mmttLine
               .DefLineTool = enumMMTools.mmtLine
            Case enumMMTypes.mmttPointToPoint
               .DefLineTool = enumMMTools.mmtPointToPoint
            Case enumMMTypes.mmttPolygonalLine
               .DefLineTool =
                  enumMMTools.mmtPolygonalLine Or
                  IIf(m_Options.AutoTrace, 256, 0)
            Case enumMMTypes.mmttPolygon
               .DefPolygonTool =
                  enumMMTools.mmtPolygon Or
                  IIf(m_Options.AutoTrace, 256, 0)
            Case enumMMTypes.mmttRectangle
               .DefPolygonTool = enumMMTools.mmtRectangle
            Case enumMMTypes.mmttCircle
               .DefCircleTool = enumMMTools.mmtCircle
            Case enumMMTypes.mmttEllipse
               .DefCircleTool = enumMMTools.mmtEllipse
         End Select
      End With
   End Sub
   ''' <summary>
   ''' Resolves the data through GetMD with creation allowed, and returns Nothing only when GetMD
   ''' yields no data.
   ''' </summary>
   Public ReadOnly Property FeatureContainers(
      ByVal ContType As enumMMFeatures) As McFeatures Implements IMcMeasurements.FeatureContainers
      Get
         If GetMD(Nothing, True) IsNot Nothing Then
            Return GetMD(Nothing, True).FeatureContainers(ContType)
         End If
         Return Nothing
      End Get
   End Property

   ''' <summary>
   ''' Runs from New. Field initializers such as m_ToolTip have already run by then, so the tooltip
   ''' object exists to be configured.
   ''' </summary>
   Private Sub Class_Initialize_Renamed()
      On Error GoTo err
      s_bInitialized = False
      m_ActiveToolMM = 0
      ' This is a twenty-entry lookup table: indices 0 and 1 both map to shape 0, and each index n
      ' from 2 to 19 maps to shape n + 4.
      PointShapeEnums =
         New Object() {
            CType(0, mcGraphObjPointShape),
            CType(0, mcGraphObjPointShape),
            CType(6, mcGraphObjPointShape),
            CType(7, mcGraphObjPointShape),
            CType(8, mcGraphObjPointShape),
            CType(9, mcGraphObjPointShape),
            CType(10, mcGraphObjPointShape),
            CType(11, mcGraphObjPointShape),
            CType(12, mcGraphObjPointShape),
            CType(13, mcGraphObjPointShape),
            CType(14, mcGraphObjPointShape),
            CType(15, mcGraphObjPointShape),
            CType(16, mcGraphObjPointShape),
            CType(17, mcGraphObjPointShape),
            CType(18, mcGraphObjPointShape),
            CType(19, mcGraphObjPointShape),
            CType(20, mcGraphObjPointShape),
            CType(21, mcGraphObjPointShape),
            CType(22, mcGraphObjPointShape),
            CType(23, mcGraphObjPointShape)}
      m_ToolTip.PositionBelowControl = False
      m_ToolTip.MaximumWidth = 1000
      m_ToolTip.IgnoreFormActiveState = True
      m_ToolTip.CheckTooltipPosition = False
      ' Check the tooltip's position doesn't show off screen.
      m_ToolTip.CheckOnScreenPosition = True
      ' Display is driven by ttTimer_Tick calling ShowTooltip explicitly. This multiplier
      ' stretches the component's own hover delay far beyond the 700 ms timer.
      m_ToolTip.HoverDelayMultiplier = 2000000
      ' MouseMove restarts the timer and TooltipClear and Tick stop it. The tooltip therefore
      ' appears 700 ms after the last cursor move over a measured image.
      ttTimer = New System.Windows.Forms.Timer()
      ttTimer.Stop()
      ttTimer.Interval = 700

      Exit Sub

err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure Class_Initialize of Class Module McMeasurements", Err)
   End Sub
   Public Sub New()
      Class_Initialize_Renamed()
   End Sub
   ''' <summary>
   ''' Without accumulation the colour is that of the class at ActiveClass + localClassIndex: with
   ''' ActiveClass 2 and index 1, Classes(3) supplies both name and colour. With accumulation the
   ''' colour comes for the value after the last class value: with last value 5 and index 0, value 6
   ''' is asked for. In that case GetClassColor fills outName.
   ''' </summary>
   Public Function GetSegmentationClassColor(
      ByVal localClassIndex As Integer,
      ByRef outName As String) As System.Drawing.Color

      If Not Options.Segmentation.Accumulate Then
         Dim Cl As MMClassDescr = Options.Classes(Options.ActiveClass + localClassIndex)
         outName = Cl.DisplayName
         Return Cl.LineColor
      Else
         Return Options.Classes.GetClassColor(
            Options.Classes.GetLastClassValue() + 1 + localClassIndex, outName)
      End If
   End Function

   Private Sub l_IntensityCalibs_Changed(ByVal Calib As IMcIntensityCalib, ByVal PropertyChanged As Integer)
      On Error GoTo err
      ' Only a change to the calibration attached to the active image matters. The data check
      ' below passes False, so data is not created just to react to a calibration change.
      If g_ActiveImage Is Nothing OrElse (Not Calib Is g_ActiveImage.IntensityCalibration) Then Exit Sub
      If GetActMD(False) Is Nothing Then Exit Sub
      ' The same delayed operation code 3 is used for spatial-calibration, image-property and
      ' image-content changes.
      GetActMD(True).DelayedOperation(3, True)
      Exit Sub
err:
      'should NEVER be executed

   End Sub

   Private Sub l_SpatialCalibs_Changed(ByVal Calib As IMcSpatialCalib, ByVal PropertyChanged As Integer)
      On Error GoTo err
      ' Mirrors the intensity handler: only the active image's own spatial calibration, and only
      ' when data already exists for it.
      If g_ActiveImage Is Nothing OrElse (Not Calib Is g_ActiveImage.SpatialCalibration) Then Exit Sub
      If GetActMD(False) Is Nothing Then Exit Sub
      GetActMD(True).DelayedOperation(3, True)
      Exit Sub
err:
      'should NEVER be executed

   End Sub

   ''' <summary>
   ''' Builds the overlay that the snap routines reuse through GetOperator. Its children are counted
   ''' in enumeration order: SnapToImageHandler uses positions 0 and 1 (line and point), and
   ''' DrawSnapRegion uses 2 and 3 (the two polygons) and 4 (the circle). Changing the creation
   ''' order breaks both routines.
   ''' </summary>
   Private Function CreateSnapMarkerOverlay(Image As McImage) As McGraphOverlay
      Dim c As McGraphOverlay
      c = g_pApp.CreateOperator(
         "McGraphOverlay",
         Image, "SnapMarkerOverlay")
      Dim obj As Object = (c.Add("McGraphObjLine"))
      With obj
         .LineEnding(CType(3, mcGraphObjWhichEnd)) = CType(0, mcGraphObjLineEnding)
         .BorderStyle = CType(1, mcGraphObjBorderStyle)
         .BorderColor = m_Options.SnapMarkerColor
      End With
      Dim Mp As McGraphObjPoint = c.Add("McGraphObjPoint")
      With Mp
         .BorderColor = ColorTranslator.ToOle(m_Options.SnapMarkerColor)
         .Shape = CType(11, mcGraphObjPointShape)
      End With
      ' Two filled polygons are created with style 0. They hold the regions around the two line
      ' ends, or the single whole-line band.
      For i As Integer = 1 To 2
         Dim Mpc As McGraphObjPoly = c.Add("McGraphObjPoly")
         With Mpc
            .Closed = True
            .FillStyle = CType(2, mcGraphObjFillStyle)
            .FillColor = ColorTranslator.ToOle(Options.SnapMarkerColor)
            .Opacity = Options.SnapLineOpacity
            .Style(CType(1, mcGraphObjStyle)) = 0
            .NotifyCreationComplete()
         End With
      Next i
      Dim Mc As McGraphObjCircle = c.Add("McGraphObjCircle")
      With Mc
         .FillStyle = CType(2, mcGraphObjFillStyle)
         .FillColor = ColorTranslator.ToOle(Options.SnapMarkerColor)
         .Opacity = Options.SnapLineOpacity
         .Style(CType(1, mcGraphObjStyle)) = 0
         .NotifyCreationComplete()
      End With
      ' The circle is also created with style 0. DrawSnapRegion shows it only for the circle snap
      ' method.
      c.Views.ViewerGroupsToTrack = 1
      Return c
   End Function

   ''' <summary>
   ''' Two lines are created, one vertical and one horizontal. DrawCrosshair repositions them on
   ''' every move and recolours them with the active class colour.
   ''' </summary>
   Private Function CreateCrosshairOverlay(Image As McImage) _
   As McGraphOverlay
      On Error GoTo err
      Dim c As McGraphOverlay
      c = g_pApp.CreateOperator(
         "McGraphOverlay",
         Image, "CrossLinesOverlay")
      For i = 0 To 1
         Dim ml As Object = c.Add("McGraphObjLine")
         With ml
            .LineEnding(CType(3, mcGraphObjWhichEnd)) = CType(0, mcGraphObjLineEnding)
            .BorderStyle = CType(1, mcGraphObjBorderStyle)
            .BorderColor = m_Options.Classes(m_Options.ActiveClass).LineColor
         End With
      Next i
      c.Views.ViewerGroupsToTrack = 1
      CreateCrosshairOverlay = c
      Exit Function
err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure CreateCrosshairOverlay of Class Module McMeasurements", Err)
   End Function

   ''' <summary>
   ''' The overlay is hidden, not deleted, so the next DrawCrosshair finds it again by name and
   ''' reuses it. An image without the property has no crosshair to hide.
   ''' </summary>
   Private Sub RemoveCrosshair(ByVal tView As McView)
      Dim CrossLines As McGraphOverlay
      Dim Im As McImage = GetImageFromView(tView, False, Nothing)

      If Im Is Nothing Then Exit Sub
      Try
         If Im IsNot Nothing AndAlso
            Im.Properties.Exists("CrossLinesOverlay") Then
            CrossLines = g_pApp.GetOperator("CrossLinesOverlay", Im)
            If CrossLines IsNot Nothing Then
               CrossLines.Visible = False
            End If
         End If
      Catch e As Exception
         MsgBox("Error " & e.Message & " in procedure RemoveCrosshair of Class Module McMeasurements")
      End Try
   End Sub

   ''' <summary>
   ''' Every child gets style 0 as well as the overlay being hidden. Without that, a later Visible =
   ''' True would bring back polygons or the circle from an earlier snap method. Any error here is
   ''' ignored.
   ''' </summary>
   Private Sub RemoveSnapMarker(ByVal tView As McView)
      Dim SnapOverlay As McGraphOverlay
      Dim ol As McGraphObj
      Dim Im As McImage = GetImageFromView(tView, False, Nothing)

      If Im Is Nothing Then Exit Sub
      Try
         If Im.Properties.Exists("SnapMarkerOverlay") Then
            SnapOverlay = g_pApp.GetOperator(
               "SnapMarkerOverlay", Im)
            If SnapOverlay IsNot Nothing Then
               For Each ol In SnapOverlay
                  ol.Style(CType(1, mcGraphObjStyle)) = 0
               Next
               SnapOverlay.Visible = False
            End If
         End If
      Catch e As Exception

      End Try
   End Sub

   ''' <summary>
   ''' With no view given it falls back to the active view. CleanupView depends on this running
   ''' before m_ActView is cleared.
   ''' </summary>
   Friend Sub RemoveDrawObjects(Optional ByVal tView As McView = Nothing)
      If tView Is Nothing Then tView = m_ActView
      RemoveCrosshair(tView)
      RemoveSnapMarker(tView)
   End Sub

   ''' <summary>
   ''' Holds the view-space position of the last snapped point. A mouse event reported at exactly
   ''' that position returns before any work is done.
   ''' </summary>
   Private OldSnapPos As LONGPOINT
   ''This method is used to drow RED lines around feature upon mouse coursor if coursor is near feature.
   Private Sub SnapToImageHandler(ByVal tView As McView, ByVal lMouseX As Integer, ByVal lMouseY As Integer)
      Dim I As Integer
      Dim Cursor As LONGPOINT
      Dim ImagePos As SINGLEPOINT
      Dim CoordRect As Object
      Dim im As McImage = GetImageFromView(tView, False, Nothing)

      If im Is Nothing Then Exit Sub

      If OldSnapPos.x = lMouseX And OldSnapPos.y = lMouseY Then
         Exit Sub
      End If

      On Error GoTo err
      ' Only the two cursor-to-edge methods are handled here. The line and circle snap methods are
      ' drawn by DrawSnapRegion instead, so any other setting just hides the marker.
      If m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapNone _
         Or ActiveTool = enumMMTools.mmtNoTool Then
         RemoveSnapMarker(tView)
         Exit Sub
      End If

      If (m_Options.SnapToImage <> McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge) And
         (m_Options.SnapToImage <> McMMOptions.mcmmSnapMethods.mcmmSnapCursorToStraightEdge) Then
         RemoveSnapMarker(tView)
         Exit Sub
      End If
      ' Records the window under the real screen cursor in gLastMouseWindow before the cursor
      ' variable is reused for the view coordinates.
      GetCursorPos(Cursor)
      gLastMouseWindow = WindowFromPoint(Cursor.x, Cursor.y)
      ' Errors are suppressed only around the lookup, so a missing overlay leaves Snap as Nothing
      ' and it is then created.
      On Error Resume Next
      Dim Snap As McGraphOverlay =
         g_pApp.GetOperator("SnapMarkerOverlay", im)
      On Error GoTo err
      If Snap Is Nothing Then Snap = CreateSnapMarkerOverlay(im)
      Snap.Visible = True
      Cursor.x = lMouseX
      Cursor.y = lMouseY
      Dim ZoomedPos As Object = Nothing

      Dim pt As LONGPOINT
      ' The zoomed-to-image mapping fills an Object array, read as (0,0) for x and (1,0) for y.
      tView.MapZoomedToImage(Cursor, ZoomedPos)
      CoordRect = Nothing
      ' When AutoLockXY finds an edge within SnapRadius it fills ImagePos with the snapped point
      ' and CoordRect with x1, y1, x2, y2. Child 0 (the line) spans CoordRect and child 1 (the
      ' point) sits on ImagePos. Every later child is hidden.
      If AutoLockXY(im, ZoomedPos(0, 0), ZoomedPos(1, 0),
                    m_Options.SnapRadius,
                    m_Options.SnapToImage, ImagePos, CoordRect) Then
         I = 0
         For Each Gb As Object In Snap
            If I < 2 Then
               Dim Gbp As Object
               Gbp = Gb
               If I = 0 Then
                  Gbp.SetHandle(1, CoordRect(0), CoordRect(1))
                  Gbp.SetHandle(2, CoordRect(2), CoordRect(3))
               Else
                  Gbp.SetHandle(1, ImagePos.x, ImagePos.y)
               End If
               Gbp.BorderColor = m_Options.SnapMarkerColor
               Gbp.Style(CType(1, mcGraphObjStyle)) = CType(1, mcGraphObjStyle)
               Gbp.NotifyCreationComplete()
            Else
               Gb.Style(CType(1, mcGraphObjStyle)) = 0
            End If
            I = I + 1
         Next Gb
         ' The snapped image point is mapped back to the view and then to screen coordinates for
         ' gLastSnapCurPos. The timer is set with False on a hit and True on a miss.
         tView.MapImageToZoomed(ImagePos, ZoomedPos)
         pt.x = ZoomedPos(0, 0)
         pt.y = ZoomedPos(1, 0)
         OldSnapPos = pt
         Dim lRet As Integer = ClientToScreen(tView.ClientWindowHandle,
                                              pt)
         gLastSnapCurPos = pt
         SetSnapTimer(m_Options.SnapTimeMs, False)
      Else
         Snap.Visible = False
         SetSnapTimer(m_Options.SnapTimeMs, True)
      End If
      Exit Sub
err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure SnapToImageHandler of Class Module McMeasurements", Err)
   End Sub

   ''' <summary>
   ''' The snap handler runs first on every call, so cursor snapping still works when the crosshair
   ''' option is off.
   ''' </summary>
   Private Sub DrawCrosshair(ByVal tView As McView, _
                             ByVal lMouseX As Integer, _
                             ByVal lMouseY As Integer)
      Dim I
      Dim Crosshairs As McGraphOverlay
      Dim Cursor As LONGPOINT
      Dim ImagePos As SINGLEPOINT
      Dim im As McImage = GetImageFromView(tView, False, Nothing)

      If im Is Nothing Then Exit Sub

      SnapToImageHandler(tView, lMouseX, lMouseY)

      On Error GoTo err
      If Not m_Options.ShowCrosshair _
         Or ActiveTool = enumMMTools.mmtNoTool Then
         RemoveCrosshair(tView)
         Exit Sub
      End If

      On Error Resume Next
      Crosshairs =
         g_pApp.GetOperator("CrossLinesOverlay", im)
      On Error GoTo err
      If Crosshairs Is Nothing Then Crosshairs = CreateCrosshairOverlay(im)
      Crosshairs.Visible = True
      Cursor.x = lMouseX
      Cursor.y = lMouseY
      Dim tvi As IMcBasicView = tView
      ' The cast to IMcBasicView reaches the overload that takes a leading 1 and a single point
      ' structure.
      tvi.MapZoomedToImage(1, Cursor, ImagePos)
      I = 0
      For Each Gb As Object In Crosshairs
         If I < 2 Then
            Dim Gbp As Object = Gb
            If I = 0 Then
               ' The vertical line spans the image height at the cursor x, and the horizontal line
               ' spans the width at y. For example, cursor image position (120.5, 40) on a 640×480
               ' image gives (120.5,0)–(120.5,480) and (0,40)–(640,40).
               Gbp.SetHandle(1, ImagePos.x, 0)
               Gbp.SetHandle(2, ImagePos.x, im.Height)
            Else
               Gbp.SetHandle(1, 0, ImagePos.y)
               Gbp.SetHandle(2, im.Width, ImagePos.y)
            End If
            Gbp.BorderColor = _
               m_Options.Classes(m_Options.ActiveClass).LineColor
            Gbp.NotifyCreationComplete()
         End If

         I = I + 1
      Next Gb
      Exit Sub
err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure DrawCrosshair of Class Module McMeasurements", Err)
   End Sub

   Private Sub m_ActWindow_Deactivate(
      ByVal tWindow As McWindow,
      ByRef bHandled As Boolean) Handles m_ActWindow.Deactivate
      ' Overlays are removed before the tooltip is cleared, and the tooltip step is skipped when
      ' no view is active.
      RemoveDrawObjects(m_ActView)
      If (m_ActView IsNot Nothing) Then
         TooltipClear(tWindow)
      End If
   End Sub

   ''' <summary>
   ''' Builds one line per selected measurement that has a value, in the form label = formatted
   ''' value, followed by a space and the units when any exist. The lines are joined with CRLF. A
   ''' sub-feature with no values gives an empty string.
   ''' </summary>
   Private Function GetToolTipText(ByVal sfMM As McMMSubFeature) As String
      Dim mea As MeasEntry
      Dim val As Object
      Dim ret As String
      Dim meas As MeasDescriptor
      Dim ustr As String
      Dim finalStr As String = ""

      On Error GoTo err

      For Each mea In m_Options.SelMeasurements
         val = sfMM(mea)
         If Not OMGlobal.McIsMissingValue(val) Then
            meas = m_Options.AllMeasurements(mea.MeasDBName)
            ustr = sfMM.UnitsAbbreviation(mea)
            ' Indexing the descriptor with the entry's StatsField2D gives the label text.
            ' FormatNumbers formats by the measurement's database name.
            ret = meas(mea.StatsField2D) & " = " & _
                  m_Options.FormatNumbers(val, mea.MeasDBName) & _
                  IIf(ustr.Length > 0, " " & ustr, "")
            If Len(finalStr) > 0 Then finalStr &= vbCrLf
            finalStr &= ret
         End If
      Next mea
      GetToolTipText = finalStr

      Exit Function
err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure GetToolTipText of Class Module McMeasurements", Err)

   End Function

   Private Sub m_ActWindow_MouseDown(
      ByVal tWindow As McWindow,
      ByVal lMouseButton As Integer,
      ByVal lShift As Integer,
      ByVal lMouseX As Integer,
      ByVal lMouseY As Integer,
      ByRef bHandled As Boolean) Handles m_ActWindow.MouseDown
      Dim b As Integer
      ' m_DrawSnapRegion is reset on each press and set again only when the tool and snap method
      ' match below.
      m_DrawSnapRegion = False
      With m_Options
         If ((m_ActiveToolMM = enumMMTypes.mmttLine) And
            ((.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine) Or
             (.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds) Or
             (.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge))) Then
            ' b is 1 only for the line tool combined with one of the three line snap methods.
            b = 1
         Else
            b = 0
         End If
         ' b is an Integer and the circle test a Boolean. Or yields nonzero when either holds, and
         ' If treats nonzero as True. Only the circle case draws here at the press point; for
         ' lines the region follows the selected object during mouse moves.
         If (b Or ((m_ActiveToolMM = enumMMTypes.mmttCircle) And
            (.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle))) Then
            m_DrawSnapRegion = True
            If ((m_ActiveToolMM = enumMMTypes.mmttCircle) And
               (.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle)) Then
               DrawSnapRegionOfSelectedObject(m_ActView, lMouseX, lMouseY)
            End If
         End If
      End With
      ' While this flag is set, MouseMove skips tooltip scheduling. MouseUp clears it.
      m_MouseIsDown = True
      TooltipClear(m_ActWindow)
      ' Capture keeps mouse-up going to the view even when the button is released outside it.
      ' m_ActWindow_MouseUp1 ends it (the view's own capture: user32 is not at hand).
      m_ActView.Capture = True
      With m_Options
         ' Automatic adjustment is turned on exactly when one of the three line snap methods is
         ' chosen.
         SetCurAutoAdjust((.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds) Or
                          (.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine) Or
                          (.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge))
      End With
   End Sub
   ''' <summary>
   ''' Removes the snap overlay only when a region was drawn on the last press, then clears the
   ''' flag.
   ''' </summary>
   Friend Sub DeleteSnapRegion()
      If (m_DrawSnapRegion) Then
         RemoveSnapMarker(m_ActView)
         m_DrawSnapRegion = False
      End If
   End Sub
   ''' <summary>
   ''' p holds x0, y0, x1, y1. The corners are offset perpendicular to the segment by half of Width.
   ''' Slopes of 0 and of a vertical line are replaced by 100000 so that the angle t becomes close
   ''' to 90° or 0°. For example, p = (0,0,10,0) with Width 6 gives (0,3), (0,-3), (10,-3), (10,3).
   ''' </summary>
   Private Sub CalcSnapRectCoords(
      ByVal p As Object,
      ByVal Width As Integer,
      ByRef OutRect() As SINGLEPOINT)
      Dim DX, DY As Single
      Dim c, a, b, d As Double

      DX = (p(2) - p(0))
      DY = (p(3) - p(1))
      If DX <> 0 Then
         a = DY / DX
      Else
         a = 100000.0
      End If
      b = p(1) - a * p(0)

      If a <> 0 Then
         c = 1 / a
      Else
         c = 100000.0
      End If

      d = p(1) - c * p(0)
      ' t = atan(1/slope), so (cos t, −sin t) is at right angles to the direction (1, slope). The
      ' four corners are the two endpoints shifted both ways along that normal.
      Dim t As Double = Math.Atan(c)

      Dim w As Double = Width / 2
      OutRect(0).x = p(0) - w * Math.Cos(t)
      OutRect(0).y = p(1) + w * Math.Sin(t)
      OutRect(1).x = p(0) + w * Math.Cos(t)
      OutRect(1).y = p(1) - w * Math.Sin(t)
      OutRect(2).x = p(2) + w * Math.Cos(t)
      OutRect(2).y = p(3) - w * Math.Sin(t)
      OutRect(3).x = p(2) - w * Math.Cos(t)
      OutRect(3).y = p(3) + w * Math.Sin(t)
   End Sub
   ''' <summary>
   ''' Whole-line snapping gives one band of CaliperWidth along the segment and leaves OutRect2
   ''' untouched. The other methods build two bands of their own, one for each end of the line.
   ''' </summary>
   Private Sub CalcSnapRectCoordsCompl(
      ByVal p As Object,
      ByRef OutRect() As SINGLEPOINT,
      ByRef OutRect2() As SINGLEPOINT)
      Dim t As Double
      Dim dx, dy As Single
      Dim l As Double
      Dim p3(3) As Single

      If Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine Then
         CalcSnapRectCoords(p, Options.CaliperWidth, OutRect)
      Else
         Dim w As Double
         dx = (p(2) - p(0))
         dy = (p(3) - p(1))
         If dx <> 0 Then
            l = dy / dx
         Else
            l = 100000.0
         End If
         t = Math.Atan(l)
         w = Options.SnapRadius

         ' The segment is first lengthened by SnapRadius at both ends and banded at 2×SnapRadius.
         ' A second band comes from the segment shortened by SnapRadius at each end. For example,
         ' p = (0,0,100,0) with radius 5 gives x −5..105 and x 5..95, both with y ±5.
         If Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge Then

            ' Atan returns an angle pointing toward positive x. For a segment drawn right-to-left,
            ' the sign flip makes the extension go outward past each end.
            Dim iMult As Integer = IIf(dx >= 0, 1, -1)

            p3(0) = p(0) - iMult * (w * Math.Cos(t))
            p3(1) = p(1) - iMult * (w * Math.Sin(t))
            p3(2) = p(2) + iMult * (w * Math.Cos(t))
            p3(3) = p(3) + iMult * (w * Math.Sin(t))

            CalcSnapRectCoords(p3, Options.SnapRadius * 2, OutRect)

            Dim l2 As Double = Math.Sqrt(dx * dx + dy * dy)

            ' A segment no longer than 2×SnapRadius has no inner part left. Both outputs then
            ' refer to the same corner array.
            If l2 > 2 * w Then
               p3(0) = p(0) + iMult * (w * Math.Cos(t))
               p3(1) = p(1) + iMult * (w * Math.Sin(t))
               p3(2) = p(2) - iMult * (w * Math.Cos(t))
               p3(3) = p(3) - iMult * (w * Math.Sin(t))

               CalcSnapRectCoords(p3, Options.SnapRadius * 2, OutRect2)
            Else
               OutRect2 = OutRect
            End If

         Else ' not mcmmSnapLineToEdge 
            ' Short pieces 2×SnapRadius long are centred on each endpoint along the line and
            ' widened to CaliperWidth. With p = (0,0,100,0) and radius 5 they run −5..5 and
            ' 95..105.
            p3(0) = p(0) - (w * Math.Cos(t))
            p3(1) = p(1) - (w * Math.Sin(t))
            p3(2) = p(0) + (w * Math.Cos(t))
            p3(3) = p(1) + (w * Math.Sin(t))

            CalcSnapRectCoords(p3, Options.CaliperWidth, OutRect)

            p3(0) = p(2) - (w * Math.Cos(t))
            p3(1) = p(3) - (w * Math.Sin(t))
            p3(2) = p(2) + (w * Math.Cos(t))
            p3(3) = p(3) + (w * Math.Sin(t))

            CalcSnapRectCoords(p3, Options.CaliperWidth, OutRect2)
         End If
      End If
   End Sub
   ''' <summary>
   ''' GetPoints(-1, …) returns the current point count. A polygon that already has four or more
   ''' points is emptied by repeatedly removing index 0 before the new corners are added.
   ''' </summary>
   Private Sub SetPointsToRect(
      SnapRect As McGraphObjPoly,
      ByRef p() As SINGLEPOINT)
      Dim i, v As Object
      i = Nothing
      v = SnapRect.GetPoints(-1, i)
      If v >= 4 Then
         For j = 1 To v
            SnapRect.RemovePoint(0)
         Next j
      End If
      SnapRect.AddPoints(p)
      SnapRect.FillColor = ColorTranslator.ToOle(Options.SnapMarkerColor)
      SnapRect.Opacity = Options.SnapLineOpacity
   End Sub
   ''' <summary>
   ''' p is either four line coordinates, from which the bands are computed, or a single image point
   ''' used as the circle centre. Children are visited by position. A position the current method
   ''' does not use gets style 0.
   ''' </summary>
   Private Sub DrawSnapRegion(
      ByVal p As Object,
      ByVal tView As McView)
      Dim ObjCount As Integer
      Dim im As McImage
      Dim SnapOverlay As McGraphOverlay
      Dim SnapRect As McGraphObjPoly
      Dim OutRect(3), OutRect2(3) As SINGLEPOINT

      If tView Is Nothing Then Exit Sub

      If IsArray(p) Then CalcSnapRectCoordsCompl(p, OutRect, OutRect2)
      im = GetImageFromView(tView, False, Nothing)
      On Error Resume Next
      SnapOverlay = g_pApp.GetOperator("SnapMarkerOverlay", im)
      If SnapOverlay Is Nothing Then SnapOverlay = CreateSnapMarkerOverlay(im)
      ' From here on errors are not trapped and reach the caller.
      On Error GoTo 0
      ObjCount = 0
      For Each gb As McGraphObj In SnapOverlay
         ' In whole-line mode the loop stops after the first polygon, so positions 3 and 4 keep
         ' whatever style they already had.
         If (Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine) And ObjCount = 2 Then
            SnapRect = gb
            SetPointsToRect(SnapRect, OutRect)
            gb.Style(CType(1, mcGraphObjStyle)) = CType(1, mcGraphObjStyle)
            gb.NotifyCreationComplete()
            Exit For
         End If
         If (Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds) Or
            (Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge) Then
            If ObjCount = 2 Or ObjCount = 3 Then ' ObjCount = 0 is Invisible object (Overlay) itself
               SnapRect = gb
               If ObjCount = 2 Then
                  SetPointsToRect(SnapRect, OutRect)
               Else
                  SetPointsToRect(SnapRect, OutRect2)
               End If
               gb.Style(CType(1, mcGraphObjStyle)) = CType(1, mcGraphObjStyle)
               gb.NotifyCreationComplete()
               ObjCount = ObjCount + 1
               ' ObjCount has already been advanced, so Continue For skips the increment at the
               ' bottom of the loop.
               Continue For
            End If
         End If
         If Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle AndAlso
            ObjCount = 4 Then
            Dim SnapCircle As McGraphObjCircle = gb
            With SnapCircle
               ' The second handle lies SnapRadius to the right of the centre, so the circle's
               ' radius equals SnapRadius. For example, centre (50,60) with radius 8 puts the
               ' handle at (58,60).
               .SetHandle(1, p.X, p.Y)
               .SetHandle(2, p.X + m_Options.SnapRadius, p.Y)
               .FillColor = ColorTranslator.ToOle(Options.SnapMarkerColor)
               .Opacity = Options.SnapLineOpacity
            End With
            gb.Style(CType(1, mcGraphObjStyle)) = CType(1, mcGraphObjStyle)
            gb.NotifyCreationComplete()
         Else
            gb.Style(CType(1, mcGraphObjStyle)) = 0
         End If
         ObjCount = ObjCount + 1
      Next gb
      SnapOverlay.Visible = True
   End Sub
   ''' <summary>
   ''' Without mouse coordinates (the −1 defaults), the band is drawn around the most recently
   ''' selected overlay object. This happens only when that object's point array ends at index 3,
   ''' meaning two endpoints. With coordinates, the press point is mapped into the image and used as
   ''' the circle centre.
   ''' </summary>
   Private Sub DrawSnapRegionOfSelectedObject(
      ByVal tView As McView,
      Optional ByVal lMouseX As Integer = -1,
      Optional ByVal lMouseY As Integer = -1)
      Dim p As Object = Nothing
      Dim im As McImage = GetImageFromView(tView, False, Nothing)
      If im Is Nothing Then
         Return
      End If
      Dim md As McMMData = GetMD(im, True)
      If Not md Is Nothing Then
         If lMouseX < 0 Then
            Dim SelObj As McGraphObj
            Dim ol As McGraphOverlay
            ol = md.Overlay
            If Not ol Is Nothing Then
               If ol.SelectedCount > 0 Then
                  SelObj = ol.SelectedGraphObj(ol.SelectedCount - 1)
                  If Not SelObj Is Nothing Then
                     SelObj.GetPoints(-1, p)
                     If UBound(p) = 3 Then
                        DrawSnapRegion(p, tView)
                     End If
                  End If
               End If
            End If
         Else
            Dim vp(1) As LONGPOINT
            Dim Sp(1) As SINGLEPOINT
            vp(0).x = lMouseX
            vp(0).y = lMouseY
            tView.MapZoomedToImage(vp, Sp)
            DrawSnapRegion(Sp(0), tView)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Hover tooltips are suppressed while the document view shows its context bar.
   ''' </summary>
   Private Function IsContextBarVisible() As Boolean
      If m_ActWindow Is Nothing Then Return False
      Dim dvCb As IMcDocumentViewContextBar =
         TryCast(m_ActWindow.DocumentView, IMcDocumentViewContextBar)
      Return dvCb IsNot Nothing AndAlso dvCb.ContextBar.Visible
   End Function
   ''' <summary>
   ''' Maps one view point through the active view, so m_ActView must be set when this is called.
   ''' </summary>
   Friend Function ConvertToImageCoordinates(ByVal lx As Integer, ByVal ly As Integer) As SINGLEPOINT
      Dim Cursor(0) As LONGPOINT
      Dim ImagePos(0) As SINGLEPOINT
      Cursor(0).x = lx
      Cursor(0).y = ly
      m_ActView.MapZoomedToImage(Cursor, ImagePos)
      Return ImagePos(0)
   End Function

   ''' <summary>
   ''' These hold the last reported mouse position, so repeated move events at the same spot do
   ''' nothing.
   ''' </summary>
   Private OldlMouseX As Integer
   Private OldlMouseY As Integer
   Private Sub m_ActWindow_MouseMove1(
      ByVal tWindow As McWindow,
      ByVal lMouseButton As Integer,
      ByVal lShift As Integer,
      ByVal lMouseX As Integer,
      ByVal lMouseY As Integer,
      ByRef bHandled As Boolean) Handles m_ActWindow.MouseMove
      If m_ActView Is Nothing Then
         Return
      End If
      On Error GoTo err
      If lMouseX = OldlMouseX And lMouseY = OldlMouseY Then
         Exit Sub
      End If
      OldlMouseX = lMouseX
      OldlMouseY = lMouseY
      ' Data is looked up without being created. A plain mouse move over an image with no
      ' measurements leaves it without data.
      Dim md As McMMData = GetMD(GetImageFromView(m_ActView, False, Nothing), False)
      If md Is Nothing Then
         Return
      End If

      ' The crosshair routine also runs the cursor snap handler. It is entered when either option
      ' needs it, and only while a tool is active.
      If m_Options.ShowCrosshair OrElse
         m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge OrElse
         m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapCursorToStraightEdge Then
         If ActiveTool <> enumMMTools.mmtNoTool Then
            DrawCrosshair(m_ActView, lMouseX, lMouseY)
         End If
      End If
      If m_DrawSnapRegion AndAlso (ActiveTool <> enumMMTools.mmtNoTool) Then
         DrawSnapRegionOfSelectedObject(m_ActView)
      End If
      If Not m_MouseIsDown Then
         If md Is Nothing OrElse md.Count = 0 Then
            If m_Options.ShowToolTips Then
               TooltipClear(m_ActWindow)
            End If
            Return
         End If
         If IsContextBarVisible() Then
            TooltipClear(m_ActWindow)
         Else
            ' The second point is 2 screen pixels to the right of the cursor, so mLastRadius is
            ' that distance in image pixels. At a zoom where one screen pixel spans two image
            ' pixels, the radius is 4. UpdateMeasMenu and SetTooltipInfo reuse this point and
            ' radius.
            Dim Cursor(1) As LONGPOINT
            Dim ImagePos(1) As SINGLEPOINT
            Cursor(0).x = lMouseX
            Cursor(0).y = lMouseY
            Cursor(1).x = lMouseX + 2
            Cursor(1).y = lMouseY
            m_ActView.MapZoomedToImage(Cursor, ImagePos)
            mLastImPoint = ImagePos(0)
            mLastRadius = ImagePos(1).x - ImagePos(0).x
            Dim sfMM As McMMSubFeature = Nothing
            Dim axView As System.ComponentModel.Component = GetAxMcView(m_ActWindow)
            If Not axView Is Nothing Then
               ' An empty tooltip is attached now, and its header and body are filled later in
               ' SetTooltipInfo. Restarting the timer means only a pause of 700 ms shows it.
               If m_Options.ShowToolTips AndAlso md.Count > 0 Then
                  m_ToolTip.HideTooltip()
                  m_ToolTip.SetSuperTooltip(axView,
                                            New SuperTooltipInfo("", "", "",
                                                                 Nothing, Nothing,
                                                                 CType(18, eTooltipColor)))
                  ttTimer.Stop()
                  ttTimer.Start()
               Else
                  TooltipClear(m_ActWindow, False)
               End If

            End If

         End If
      End If
      Exit Sub
err:
      'should NEVER be executed
      g_pApp.ShowError(
         "Error in procedure m_ActWindow_MouseMove of Class " &
         "Module McMeasurements", Err)
   End Sub
   Private mLastImPoint As SINGLEPOINT
   Private mLastRadius As Double
   ''' <summary>
   ''' Returns the first direct child of the document view whose runtime type name is AxMcView, or
   ''' Nothing when there is no window, no document view or no such child.
   ''' </summary>
   Private Function GetAxMcView(ByVal wnd As McWindow) As System.Windows.Forms.Control
      If wnd Is Nothing OrElse wnd.DocumentView Is Nothing Then Return Nothing
      Dim rv As System.Windows.Forms.Control = wnd.DocumentView
      For Each c As Object In rv.Controls
         If c.GetType().Name = "AxMcView" Then
            Return c
         End If
      Next
      Return Nothing
   End Function

   ''' <summary>
   ''' Stops the pending timer, hides a visible tooltip and detaches the tooltip from the view
   ''' control. After that, a tick or a display request finds nothing to show.
   ''' </summary>
   Private Sub TooltipClear(ByVal wnd As McWindow, Optional ByVal HidePopup As Boolean = True)
      ttTimer.Stop()
      If Not m_ToolTip Is Nothing Then
         If m_ToolTip.IsTooltipVisible Then
            m_ToolTip.HideTooltip()
         End If
         Dim axView As System.Windows.Forms.Control = GetAxMcView(wnd)
         If Not axView Is Nothing Then
            m_ToolTip.SetSuperTooltip(axView, Nothing)
         End If
      End If
   End Sub
   Private Sub m_ActWindow_MouseUp1(
      ByVal tWindow As McWindow,
      ByVal lMouseButton As Integer,
      ByVal lShift As Integer,
      ByVal lMouseX As Integer,
      ByVal lMouseY As Integer,
      ByRef bHandled As Boolean) Handles m_ActWindow.MouseUp
      Dim md As McMMData
      Dim sfMM As McMMSubFeature
      m_MouseIsDown = False
      ' Ends the capture started on mouse-down before any other work.
      If m_ActView IsNot Nothing Then m_ActView.Capture = False
      md = GetMD(Nothing, False)

      If Not md Is Nothing Then
         ' The hit-test uses the release point with radius 0. Only sub-features whose parent is a
         ' large blob are selected by click here. Otherwise a selection change already made by the
         ' data is announced.
         sfMM = md.GetSubFeatureFromPoint(ConvertToImageCoordinates(lMouseX, lMouseY), 0)
         If Not sfMM Is Nothing AndAlso sfMM.Parent.IsLargeBlob Then
            Dim c As New McMMData.CollectionSf
            c.Add(sfMM)
            Dim mode As enumMMSelTypes = enumMMSelTypes.mcmmsfAddWithReset
            ' Only Ctrl on its own counts. Ctrl+Shift compares unequal, so it resets the
            ' selection.
            Dim controls As Boolean = (System.Windows.Forms.Control.ModifierKeys = System.Windows.Forms.Keys.Control)
            If controls AndAlso sfMM.Selected Then
               mode = enumMMSelTypes.mcmmsfSubtract
            End If
            ' Automatic scrolling to the object is switched off for this selection update and then
            ' restored, so a click does not move the view.
            Dim so As Boolean = md.Options.ScrollToObject
            md.Options.ScrollToObject = False
            md.UpdateSelection(c, -1, mode)
            md.Options.ScrollToObject = so
         ElseIf md.IsDirty(McMMData.enumSFDirtyFlags.sfdfSelectedSubFeatures) Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Selection, Globals.eSource.Image, McMMData.enumSFDirtyFlags.sfdfAll)
         End If
      End If

      TooltipClear(m_ActWindow, False)
   End Sub

   Private Sub m_pImages_Activate1(ByVal Image As McImage) Handles m_pImages.Activate
   End Sub

   ''' <summary>
   ''' Stores the view in both the field and the global gActView before image activation runs,
   ''' because activation code may read either one.
   ''' </summary>
   Private Sub ActivateView(ByVal View As McView)
      m_ActView = View
      gActView = m_ActView
      If m_ActView IsNot Nothing Then
         m_pImages_Activate(GetImageFromView(m_ActView, False, Nothing))
      Else
         m_pImages_Activate(Nothing)
      End If

   End Sub
   Public Function ActiveWindow() As McWindow
      Return (m_ActWindow)
   End Function

   ''' <summary>
   ''' Handles both Activating and Activate. A Nothing window clears all active state. Otherwise the
   ''' window's workspace menu is hooked, so its Update rebuilds the measurement menu, and its image
   ''' view is activated.
   ''' </summary>
   Private Sub m_pWindows_Activating(
      ByVal tWindow As McWindow,
      ByRef bHandled As Boolean) Handles m_pWindows.Activating,
      m_pWindows.Activate
      m_ActWindow = tWindow
      If tWindow Is Nothing Then
         CleanupView(Nothing)
         Exit Sub
      End If

      mContextMenu = m_ActWindow.WorkspaceMenu

      ActivateView(m_ActWindow.ImageView)

   End Sub

   ''' <summary>
   ''' Overlays are removed before the fields are cleared. With a Nothing view, RemoveDrawObjects
   ''' falls back to m_ActView, which must still be set at that point.
   ''' </summary>
   Private Sub CleanupView(ByVal tView As McView)
      RemoveDrawObjects(tView)
      If tView IsNot Nothing Then
         TooltipClear(m_ActWindow)
      End If
      m_ActWindow = Nothing
      m_ActView = Nothing
      m_ActImage = Nothing
      gActView = m_ActView
      mContextMenu = Nothing
   End Sub

   Private Sub m_pWindows_Deactivate1(ByVal tWindow As McWindow, ByRef bHandled As Boolean) Handles m_pWindows.Deactivate
      Dim tView As McView = Nothing
      If Not tWindow Is Nothing Then
         tView = tWindow.ImageView
      End If

      CleanupView(tView)
   End Sub

   Private Sub McEngineNotifySink_SpecialNotify( _
      ByVal pmcobjSource As IMcObject, _
      ByVal lNotifyCode As Integer, _
      ByRef pvarNotifyData As Object, _
      ByRef pbCancel As Boolean) Handles McEngineNotifySink.SpecialNotify
      ' Nothing happens before the global measurements object exists.
      If gManualMeasurements Is Nothing Then
         Exit Sub
      End If
      ' For this notification code and property id, the measurement list is rebuilt and the
      ' selected measurements revalidated. Existing data then gets delayed operation 2.
      If lNotifyCode = 4096 AndAlso
         pvarNotifyData = CType(5622, mcImageLibPropertyIDs) Then
         Dim val As DescrCollection = m_Options.AllMeasurements
         InitMeasurementsList(val)
         m_Options.ValidateSelMeasurements()
         If Not gLocalEvents Is Nothing AndAlso (Not GetActMD(False) Is Nothing) Then
            GetActMD(True).DelayedOperation(2, True)
         End If
      End If

   End Sub

   Private m_MouseIsDown As Boolean

   ''' <summary>
   ''' With the default bCreate, reading Data creates measurement data for the active image.
   ''' </summary>
   Public ReadOnly Property [Data](
      Optional ByVal bCreate As Boolean = True) As McMMData
      Get
         Return GetActMD(bCreate)
      End Get
   End Property

   Public ReadOnly Property Options As McMMOptions
      Get
         Dim val As McMMOptions = m_Options
         Return val
      End Get
   End Property

   Private WithEvents m_pImages As McImages
   Private WithEvents m_pWindows As McWindows

   Private WithEvents m_App As McApplication
   Private WithEvents mLocalEvents As LocalEvents

   ''' <summary>
   ''' Setting the WithEvents fields to Nothing detaches their handlers. The forced collection and
   ''' finalizer wait follow the release of these references.
   ''' </summary>
   Private Sub Class_Terminate_Renamed()
      Terminate()
      Try
         m_pImages = Nothing
         m_pWindows = Nothing
         l_SpatialCalibs = Nothing
         l_IntensityCalibs = Nothing
         m_ActWindow = Nothing
         m_ActView = Nothing
         gActView = m_ActView
         mContextMenu = Nothing
         mLocalEvents = Nothing
      Catch e As Exception
      End Try
      GC.Collect()
      GC.WaitForPendingFinalizers()
   End Sub

   Public Sub OnConnection(ByVal Application As Object,
                           ByVal ConnectMode As Extensibility.ext_ConnectMode,
                           ByVal AddInInst As Object,
                           ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnConnection
      ' The steps are ordered: host references, then a licence check that stops early when there
      ' is no engine, then event sources, then the shared LocalEvents object, then publishing Me
      ' as the add-in object. Settings are loaded only after that, and the instance is registered
      ' as a data provider last.
      Try
         g_pApp = Application
         m_App = g_pApp
         If g_pApp.Engine Is Nothing Then
            MsgBox("License is not valid")
            Return
         End If
         l_SpatialCalibs = m_pSpatialCalibs
         l_IntensityCalibs = m_pIntensityCalibs
         If McEngineNotifySink Is Nothing Then
            McEngineNotifySink = New McNotifySinkClass()
            McEngineNotifySink.AttachToObject(g_pApp.Engine)
         End If
         m_pImages = g_pApp.Images
         m_pWindows = g_pApp.Windows
         ' A connection after a disconnection (Terminate) in the same process makes them anew.
         If gLocalEvents Is Nothing Then gLocalEvents = New LocalEvents
         mLocalEvents = gLocalEvents
         ' After this assignment ThisAddin can find the instance through the AddIns collection.
         CType(AddInInst, AddIn).Object = Me
         ' Settings are loaded with NeedUpdate False, because no data or windows have been
         ' synchronised yet.
         LoadGlobalSettings(False)
         UpdateToolBarButtons()
         g_pApp.DataProviders.Add(Me)
         If gLocalEvents IsNot Nothing Then
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
         End If
      Catch e As Exception
         g_pApp.ShowError(LocalString("Error while connecting to Measurements AddIn"), e)
      End Try
   End Sub

   Private Sub m_App_Initialize(ByVal Starting As Boolean) Handles m_App.Initialize
   End Sub

   Private Sub m_App_SettingChanged(ByVal Module_Renamed As String,
                                    ByVal Section As String,
                                    ByVal Key As String,
                                    ByVal Value As Object) Handles m_App.SettingChanged
      ' Resetting _iAngleUnits to −1 makes the angle units be read again, and existing data redoes
      ' its delayed values.
      If Key = "AngleUnits" Then
         _iAngleUnits = -1
         If GetActMD(False) IsNot Nothing Then
            GetActMD(True).DelayedOperation(3, False)
         End If
      ElseIf Key = "AutoShowDataTable" Then
         m_Options.AutoShowDataTable = g_pApp.Settings("Application", "McMeasurements").Get("AutoShowDataTable", False)
         OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.AutoShowDataTable)
      ElseIf Key = "" AndAlso Section = "" AndAlso Module_Renamed = "" Then
         LoadGlobalSettingsRaw(MeasurementSettings, True)
      End If
   End Sub

   Private Sub m_App_Shutdown() Handles m_App.Shutdown
      gDelayTimer = Nothing
   End Sub

   ''' <summary>
   ''' Synchronises with whatever window is active when the host finishes starting, then refreshes
   ''' the toolbar.
   ''' </summary>
   Public Sub OnStartupComplete(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
      m_StartUpCompleted = True
      m_pWindows_Activating(g_pApp.ActiveWindow, True)
      UpdateToolBarButtons()
   End Sub

   Public Sub OnAddInsUpdate(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
   End Sub

   Public Sub OnBeginShutdown(ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
      SaveGlobalSettings()
   End Sub

   Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode,
                              ByRef custom As Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
      If McEngineNotifySink IsNot Nothing Then
         McEngineNotifySink.DetachFromObject(g_pApp.Engine)
         McEngineNotifySink = Nothing
      End If
      UnHookKeyboard()
      Class_Terminate_Renamed()
   End Sub

   ''' <summary>The add-in installs no keyboard hook of its own, so there is nothing to release.</summary>
   Private Sub UnHookKeyboard()
   End Sub

   Private Sub LoadGlobalSettings(Optional ByVal NeedUpdate As Boolean = True)
      LoadGlobalSettingsRaw(MeasurementSettings, NeedUpdate)
   End Sub
   Private Sub SaveGlobalSettings()
      SaveGlobalSettingsRaw(MeasurementSettings)
   End Sub

   ''' <summary>
   ''' A Nothing settings object is ignored. The defaults are a calibration length of 1, units index
   ''' 3, ShowCalibDialog 0 and PreserveAxes 1, and both calibration names default to localised
   ''' text.
   ''' </summary>
   Friend Sub LoadGlobalSettingsRaw(
      ByVal MySettings As McSettings,
      Optional ByVal NeedUpdate As Boolean = True)
      If MySettings Is Nothing Then
         Return
      End If
      m_Options.Load(MySettings, NeedUpdate, Nothing)
      m_CalibFeatureLength = MySettings.Get("CalibFeatureLength", 1)
      m_LastUnitsIndex = MySettings.Get("LastUnitsIndex", 3)
      m_DefCalibName =
         MySettings.Get("DefCalibName", LocalString("Calibration by feature"))
      m_bShowCalibDialog = MySettings.Get("ShowCalibDialog", 0)
      m_DefAutoCalibName =
         MySettings.Get("DefAutoCalibName",
                        LocalString("Auto calibration"))
      m_bPreserveAxes = MySettings.Get("PreserveAxes", 1)
   End Sub

   Private Sub SaveGlobalSettingsRaw(ByVal MySettings As McSettings)
      If MySettings Is Nothing Then
         Return
      End If
      If Not m_Options Is Nothing Then m_Options.Save(MySettings)
      MySettings.Set("CalibFeatureLength", m_CalibFeatureLength)
      MySettings.Set("LastUnitsIndex", m_LastUnitsIndex)
      MySettings.Set("DefCalibName", m_DefCalibName)
      MySettings.Set("ShowCalibDialog", m_bShowCalibDialog)
      ' The automatic calibration name is passed through LocalString when it is saved.
      MySettings.Set("DefAutoCalibName",
                     LocalString(m_DefAutoCalibName))
      MySettings.Set("PreserveAxes", m_bPreserveAxes)
   End Sub

   Public Sub LoadSettings(ByVal Source As Object,
                           Optional ByVal NeedUpdate As Boolean = True) Implements IMcMeasurements.LoadSettings
      ' Only an object whose TypeName reports IMcSettings is used. Anything else is ignored
      ' without an error.
      If TypeName(Source) = "IMcSettings" Then
         Dim MySettings As McSettings = Source
         LoadGlobalSettingsRaw(MySettings, NeedUpdate)
      End If
   End Sub

   Public Sub SaveSettings(ByVal Destination As Object) Implements IMcMeasurements.SaveSettings
      If TypeName(Destination) = "IMcSettings" Then
         Dim MySettings As McSettings = Destination
         SaveGlobalSettingsRaw(MySettings)
      End If
   End Sub

   ''' <summary>
   ''' All four view types are read from the DataTable window object, looked up without being
   ''' created. When that object does not exist the result is Nothing.
   ''' </summary>
   Public Function GetViewData(ByVal DVWindowData As enumDVTypes) As Object Implements IMcMeasurements.GetViewData
      Dim DataWindowName As String
      Dim v As Object = Nothing
      Select Case DVWindowData
         Case enumDVTypes.mcmmDataTableAll,
              enumDVTypes.mcmmDataTableStats,
              enumDVTypes.mcmmDataTableItems,
              enumDVTypes.mcmmDataTableActive
            DataWindowName = "DataTable"
            Dim dt As McMMDataTable = GetMeasurementsObject(DataWindowName, False)
            If Not dt Is Nothing Then
               v = dt.GetData(DVWindowData)
            End If
      End Select
      Return v
   End Function

   Public Sub Export(ByVal Destination As Object, ByVal Flags As mcDataExportFlags) Implements IMcMeasurements.Export
      ExportData(Destination, Flags)
   End Sub
   Friend Sub ShowOptions()
      MessageBoxEx.Show("Options dialog is a part of the ribbon now")
   End Sub
   Private Sub ShowOptions_Implements_McMeasurements_ShowOptions() Implements IMcMeasurements.ShowOptions
      ShowOptions()
   End Sub
   ''' <summary>
   ''' Called from ActivateView. With Nothing, the calibration handlers are detached and the table
   ''' refreshed. Otherwise the add-in's tool is pushed to the image's data, and that data is
   ''' created when a tool is active. Any XML left pending from open is then imported.
   ''' </summary>
   Private Sub m_pImages_Activate(ByVal Image As McImage)
      Try
         m_ActImage = Image
         If Image Is Nothing Then
            l_SpatialCalibs = Nothing
            l_IntensityCalibs = Nothing
            UpdateDataTable()
            Exit Sub
         End If

         ' When the image's data already has this tool, SelectCurrentTool re-arms it instead of
         ' assigning the same value.
         If m_ActiveToolMM <> 0 Then
            Dim tool As enumMMTools = CType(m_ActiveToolMM, enumMMTools)
            Dim Md As McMMData = GetMD(Image, True)
            If Not Md Is Nothing Then
               If tool = Md.ActiveTool Then
                  Md.SelectCurrentTool()
               Else
                  Md.ActiveTool = tool
               End If
            End If
         Else
            ' With no tool active, data is not created. Existing data is only brought back to no
            ' tool.
            Dim Md As McMMData = GetMD(Image, False)
            If Not Md Is Nothing AndAlso m_ActiveToolMM <> Md.ActiveTool Then
               Md.ActiveTool = CType(m_ActiveToolMM, enumMMTools)
            End If
         End If

         ' The import runs with modified-state notifications ignored. The image's modified state
         ' is read before and written back after, so importing does not mark the image as changed.
         If Len(sXMLStr) > 0 Then
            m_IgnoreModifiedNotification = True
            Dim m As Boolean = Image.Modified(True)
            Dim tXMLDoc As XmlDocument = New XmlDocument
            ' Clearing the resolver stops LoadXml from fetching external DTDs or entities named in
            ' the tag text.
            tXMLDoc.XmlResolver = Nothing
            tXMLDoc.LoadXml(sXMLStr)
            GetMD(Image, True).ImportMeas(tXMLDoc)
            sXMLStr = ""
            Image.Modified(False) = m
            m_IgnoreModifiedNotification = False
         End If

         UpdateDataTable()

      Catch e As Exception
         ' The ignore flag is reset on failure as well, so later property changes are not ignored
         ' for good.
         m_IgnoreModifiedNotification = False
         g_pApp.ShowError(
            "Error in procedure m_pImages_Activate of " &
            "Class Module McMeasurements", e
         )
      End Try
   End Sub

   ''' <summary>
   ''' When the last image closes, the table is refreshed so it no longer shows the closed image's
   ''' rows.
   ''' </summary>
   Private Sub m_pImages_Close(ByVal Image As McImage) Handles m_pImages.Close
      KillPrivateFeatures(Image)
      If g_pApp.Images.Count = 0 Then UpdateDataTable()
   End Sub

   Private Sub m_pImages_Deactivate(ByVal Image As McImage)
      m_ActWindow = Nothing
      m_ActView = Nothing

   End Sub

   Private Sub m_pImages_Deactivate1(ByVal Image As McImage) Handles m_pImages.Deactivate

   End Sub
   ''' <summary>
   ''' This holds the measurement XML read from an image tag, pending import. Open and Activate
   ''' clear it after importing, so the same text is not imported twice.
   ''' </summary>
   Private sXMLStr
   Private Sub m_pImages_Open(ByVal Image As McImage, _
                              ByVal Stream As Object,
                              ByVal CreationFlags As Integer) _
      Handles m_pImages.Open
      ' Runs only for streams that pass the characteristic-2 test also used by m_pImages_Save. The
      ' tag read here is the same tag 38124 that Save writes.
      On Error GoTo err

      m_IgnoreModifiedNotification = True
      Dim m As Boolean = Image.Modified(True)
      If (Stream.FormatCharacteristics And CType(2, mcsfFormatCharacteristics)) <> 0 Then
         Dim oldStr As Object = sXMLStr
         sXMLStr = Stream.TagValue(CType(38124, mcctSTREAMTAGS))

         If Len(sXMLStr) > 0 Then
            ' Table updates are suppressed for the length of the import. UpdateDataTable and
            ' UpdateControls both return early while this flag is set.
            m_IgnoreDataTableUpdate = True
            Dim tXMLDoc As XmlDocument = New XmlDocument
            tXMLDoc.XmlResolver = Nothing
            tXMLDoc.LoadXml(sXMLStr)
            Dim Md As McMMData = GetMD(Image, True)
            Md.ImportMeas(tXMLDoc)
            Md.SaveLastValidXML()
            sXMLStr = "" ' To prevent MMData from reading it twice in m_pImages_Activate
            Md.SelectCurrentTool()
            Md = Nothing
            m_IgnoreDataTableUpdate = False

         Else
            ' An empty tag leaves any earlier pending XML in place.
            sXMLStr = oldStr
         End If
      End If
      ' The image's modified state is restored even when no tag was present.
      Image.Modified(False) = m
      m_IgnoreModifiedNotification = False

      Exit Sub

err:
      m_IgnoreDataTableUpdate = False
      m_IgnoreModifiedNotification = False
      g_pApp.ShowError(
         "Error in procedure m_pImages_Open" &
         " of Class Module McMeasurements", Err)
   End Sub

   Private Sub m_pImages_PropertyChanged(ByVal Image As McImage, ByVal Property_Renamed As Integer) Handles m_pImages.PropertyChanged
      ' Changes caused by the add-in's own imports are skipped.
      If m_IgnoreModifiedNotification Then Exit Sub
      Select Case Property_Renamed
         ' For these property codes, data of the matching image is marked fully dirty and
         ' recalculated through delayed operation 3. Data of other images is left alone.
         Case 5190, 5191, 9000, 9100, 9005, 9001,
              9006, 9007, 9011, 9012, 9004, 9002
            Dim Md As McMMData = GetActMD(False)
            If Not Md Is Nothing Then
               If Md.Image Is Image Then
                  Md.SetDirtyMeas(McMMData.enumSFDirtyFlags.sfdfAll)
                  Md.DelayedOperation(3, True)
               End If
            End If
      End Select
   End Sub

   Private Sub m_pImages_ImageChanged(ByVal Image As McImage, ByVal Frame As IMcFrame) Handles m_pImages.ImageChanged
      If m_IgnoreModifiedNotification Then Exit Sub
      ' Reading Data with its default argument can create data for the active image before it is
      ' marked dirty.
      If Not gManualMeasurements.Data Is Nothing Then
         gManualMeasurements.Data.SetDirtyMeas(McMMData.enumSFDirtyFlags.sfdfAll)
         UpdateDataTable()
      End If
   End Sub
   Public Sub UpdateControls(ByVal flags As Globals.eChangeFlags)
      If m_IgnoreDataTableUpdate Then Exit Sub
      ' A ToolButtons flag marks the active data's tool buttons dirty before the update is
      ' broadcast.
      If flags And Globals.eChangeFlags.ToolButtons Then gManualMeasurements.Data.SetDirtySf(McMMData.enumSFDirtyFlags.sfdfToolButtons)
      If gLocalEvents IsNot Nothing Then gLocalEvents.Fire_UpdateData(flags, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
   End Sub
   Friend Sub UpdateDataTable(Optional ByVal DirtyFlags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfAll)
      If m_IgnoreDataTableUpdate Then Exit Sub
      ' Refreshes the toolbar through the global instance, then broadcasts a Data change with the
      ' given dirty flags.
      If Not gManualMeasurements Is Nothing Then gManualMeasurements.UpdateToolBarButtons(Nothing)
      If Not gLocalEvents Is Nothing Then gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.AnyWindow, DirtyFlags)
   End Sub

   Public Sub DeleteAll() Implements IMcMeasurements.DeleteAll
      If GetActMD(False) Is Nothing Then
         Exit Sub
      End If
      GetActMD().DeleteAll()
   End Sub
   Private Sub m_pImages_Save(
      ByVal Image As McImage,
      ByVal Stream As Object) Handles m_pImages.Save
      ' Measurements are written only when all of these hold: the stream passes the
      ' characteristic-2 test, SaveMeasToFile is on, the image already has data, and that data
      ' holds at least one measurement.
      On Error GoTo err
      If (Stream.FormatCharacteristics And CType(2, mcsfFormatCharacteristics)) = 0 Then Exit Sub
      If Not m_Options.SaveMeasToFile Then
         Exit Sub
      End If
      Dim Md As McMMData = GetMD(Image, False)
      If Md Is Nothing Then
         Exit Sub
      End If

      If Md.Count = 0 Then Exit Sub

      Dim tXML As System.Xml.XmlDocument =
         New System.Xml.XmlDocument

      ' The document is an XML declaration plus a root element that ExportMeas fills.
      ' m_pImages_Open reads the same layout back with ImportMeas.
      tXML.AppendChild(
         tXML.CreateProcessingInstruction("xml", "version='1.0'"))

      Dim tReqNode As XmlNode = tXML.CreateElement("root")
      tXML.AppendChild(tReqNode)

      Md.ExportMeas(tReqNode)
      Dim sTmp As String = tXML.InnerXml()
      ' The tag value is stored with a trailing Chr(0) after the XML text.
      sTmp = sTmp & Chr(0)
      Stream.AddTag(CType(2, mcTiffTagDataType), CType(38124, mcctSTREAMTAGS))
      Stream.TagValue(CType(38124, mcctSTREAMTAGS)) = sTmp

      Exit Sub
err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure m_pImages_Save of Class Module McMeasurements", Err)
   End Sub

   Private WithEvents mContextMenu As QuavoFen.IQL.Application.Interop.McCommandBarPopup
   ''' <summary>
   ''' Rebuilds the Calibrate by feature submenu from the sub-feature under the last hover point.
   ''' Only measurements with spatial unit exponent 1 are offered. It then replaces every item after
   ''' the first two in the Measurements menu with Set as X axis, which is enabled only for line
   ''' sub-features.
   ''' </summary>
   Private Sub UpdateMeasMenu()
      Dim Coord As Double
      Dim newItem As QuavoFen.IQL.Application.Interop.McCommandBarControl
      Dim im As McImage
      Dim mea As MeasDescriptor

      Dim mnuMMeas As QuavoFen.IQL.Application.Interop.McCommandBarPopup, mnuToCalibr As QuavoFen.IQL.Application.Interop.McCommandBarPopup

      Dim i As Integer

      mnuMMeas = g_pApp.ActiveWindow.WorkspaceMenu.Controls(m_DataWindowName)
      If mnuMMeas Is Nothing Then
         Exit Sub
      End If

      mnuToCalibr = mnuMMeas.Controls("Calibrate by feature")
      If mnuToCalibr Is Nothing Then Exit Sub
      ' Deleting from the last index down keeps the remaining indices valid while items are
      ' removed.
      For i = mnuToCalibr.Controls.Count - 1 To 0 Step -1
         mnuToCalibr.Controls(i).Delete()
      Next i
      Dim sName As String
      Dim sf As McMMSubFeature = Nothing
      Dim meas As MeasEntry
      im = GetImageFromWindow(g_pApp.ActiveWindow)
      If Not im Is Nothing Then
         With GetMD(im, True)
            sf = .GetSubFeatureFromPoint(mLastImPoint,
                                         mLastRadius)
         End With
      End If
      Dim bEnable As Boolean
      If Not sf Is Nothing Then
         For Each meas In m_Options.SelMeasurements
            Coord = sf(meas)
            If Not OMGlobal.McIsMissingValue(Coord) Then
               If sf.SpatialUnitExponent(meas.MeasDBName) = 1 Then
                  mea = m_Options.AllMeasurements(meas.MeasDBName)
                  sName = sf.Name & " " & mea(meas.StatsField2D)
                  newItem =
                     mnuToCalibr.Controls.Add(
                        CType(0, QuavoFen.IQL.Application.Interop.mcCommandBarControlType), "")
                  newItem.Create()
                  newItem.Caption = sName
                  newItem.Enabled = True
                  ' Each item runs a script command. Embedded quotes are doubled, so a feature
                  ' named A"1 is written as "A""1".
                  sName = "Measurements.CalibrateByFeature """ &
                          Replace(sf.Name, """", """""") & """, (""" &
                          Replace(meas.CombinedName, """", """""") & """)"
                  newItem.OnAction = sName
                  bEnable = True
               End If
            End If
         Next meas
      End If
      mnuToCalibr.Enabled = bEnable

      Dim s3 As String = LocalString("Set as X axis")

      ' Items 0 and 1 survive, and everything from index 2 onward is removed before Set as X axis
      ' is added again.
      For i = mnuMMeas.Controls.Count - 1 To 2 Step -1
         mnuMMeas.Controls(i).Delete()
      Next
      newItem = mnuMMeas.Controls.Add(
         CType(0, QuavoFen.IQL.Application.Interop.mcCommandBarControlType), "")
      If Not newItem Is Nothing Then
         newItem.Create()
         newItem.Enabled = sf IsNot Nothing AndAlso (sf.FeatureType And McMMSubFeature.mcmmsfTypes.mcmmsfLine) <> 0
         newItem.Caption = s3
         If newItem.Enabled Then
            newItem.OnAction =
               "Measurements.SetFeatureAsXAxis """ & Replace(sf.Name, """", """""") & """"
         End If
      End If
   End Sub

   ''' <summary>
   ''' The sub-feature is found in one of three ways. Nothing means the first selected one in the
   ''' active data. An McMMSubFeature is used as given. Anything else is used as a key into the
   ''' image's data. Nothing is returned when there is no image, no sub-feature, no value, or the
   ''' dialog was cancelled.
   ''' </summary>
   Public Function CalibrateByFeature(
      ByVal vSubFeature As Object,
      ByVal MeasName As String,
      Optional ByVal image As McImage = Nothing,
      Optional ByVal bShowDialog As Boolean = True,
      Optional ByVal bChooseMeasure As Boolean = False) As McSpatialCalib Implements IMcMeasurements.CalibrateByFeature
      If image Is Nothing Then image = g_ActiveImage
      If image Is Nothing Then Return Nothing

      Dim baseMd As McMMData = GetMD(image, False)
      Dim sfMM As McMMSubFeature = Nothing
      If vSubFeature Is Nothing Then
         If Data.SelectedSubFeatures().Count = 0 Then
            Return Nothing
         Else
            sfMM = Data.SelectedSubFeatures()(0)
         End If
      ElseIf TypeName(vSubFeature) = "McMMSubFeature" Then
         sfMM = vSubFeature
      Else
         sfMM = baseMd.SubFeature(vSubFeature)
      End If

      If sfMM Is Nothing Then
         Return Nothing
      End If

      Dim LenInPixels As Double
      Dim NewCalib As McSpatialCalib = Nothing
      Dim OldCalib As McSpatialCalib
      Dim bContinue As Boolean = True
      Dim mml As Object
      Using New PauseRecording(Nothing)

         If bShowDialog Then
            Dim MeasureName As String = ""
            If bChooseMeasure Then MeasureName = MeasName
            ' With bChooseMeasure, the dialog receives MeasName and may replace it before the
            ' value is read.
            bContinue = ShowCalibrationDialogM(False, MeasureName, sfMM)
            If bChooseMeasure Then MeasName = MeasureName
         End If

         ' The measured value is in the image's current calibrated units.
         mml = sfMM(New MeasEntry(MeasName))
         If OMGlobal.McIsMissingValue(mml) Then
            Return Nothing
         End If
         If bContinue Then
            NewCalib =
               g_pApp.Engine.CreateObject("McSpatialCalib")
            OldCalib =
               image.SpatialCalibration
            ' The value is converted back to pixels and rescaled so the feature equals
            ' m_CalibFeatureLength. For example, 50 units at an old pixel size of 0.5 gives 100
            ' pixels, and a known length of 20 gives a pixel size of 0.2. Origin and angle are
            ' copied from the old calibration.
            If OldCalib Is Nothing Then
               LenInPixels = mml
            Else
               If OldCalib.PixelSizeX <> 0 Then
                  LenInPixels = CDbl(mml) / OldCalib.PixelSizeX
               Else
                  LenInPixels = mml
               End If

               NewCalib.PixelOriginX = _
                  OldCalib.PixelOriginX
               NewCalib.PixelOriginY = _
                  OldCalib.PixelOriginY
               NewCalib.AngularOffset = _
                  OldCalib.AngularOffset
            End If

            With NewCalib
               .Name = m_DefCalibName
               .PixelSizeX =
                  m_CalibFeatureLength / LenInPixels
               .PixelSizeY = .PixelSizeX
               .Unit = m_LastUnits
            End With
            image.SpatialCalibration = NewCalib
            If m_bShowCalibDialog AndAlso bShowDialog Then
               g_pApp.Commands.Item(
                  "Application.Gadgets.SpatialCalibration").Execute("CheckState='1'")
            End If

            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
            gManualMeasurements.Data.Refresh()
         End If
      End Using ' Dispose() is called and PauseRecording is disposed
      ' The calibration work runs inside the PauseRecording scope. A single
      ' CalibrateByFeatureCommand is recorded after the scope ends, and only when the dialog was
      ' shown and confirmed.
      If bShowDialog AndAlso bContinue Then
         Dim c As New CalibrateByFeatureCommand()
         ' The feature name is recorded only when the caller named a feature, not when the current
         ' selection was used.
         If vSubFeature IsNot Nothing Then
            c.FeatureName = sfMM.Name
         End If
         c.Measurement = MeasName
         c.Input.Value = image
         c.CalibrationName = m_DefCalibName
         c.CalibratedLength = m_CalibFeatureLength
         c.Units = m_LastUnits
         c.Output.Value = NewCalib
         c.Record(CType(1, McCommand.RecordOptions))
         c = Nothing
      End If
      Return NewCalib
   End Function

   ''' <summary>
   ''' The menu is rebuilt only while a window is active.
   ''' </summary>
   Private Sub mContextMenu_Update() Handles mContextMenu.Update
      If m_ActWindow Is Nothing Then
         Exit Sub
      End If

      UpdateMeasMenu()
   End Sub

   Public Sub ShowOverlay(ByVal bShow As Boolean) Implements IMcMeasurements.ShowOverlay
      On Error GoTo err
      If GetMD(Nothing, True) Is Nothing Then
         Exit Sub
      End If
      GetMD(Nothing, True).ShowOverlay(bShow)
      On Error Resume Next

      Exit Sub
err:
      'should NEVER be executed
      g_pApp.ShowError(
         "Error in procedure ShowOverlay of Class Module McMeasurements",
         Err)
   End Sub

   Public Event UpdateMeasurementData(Flag As Globals.eChangeFlags, DataFrom As Globals.eSource, DirtyFlags As McMMData.enumSFDirtyFlags)

   ''' <summary>
   ''' Data and Overlay changes refresh the active data's overlay style and values. Selection, panel
   ''' and toolbar changes record image selections and refresh the toolbar. In every case the
   ''' notification is raised again as UpdateMeasurementData.
   ''' </summary>
   Private Sub mLocalEvents_UpdateData(Flag As Globals.eChangeFlags, DataFrom As Globals.eSource, DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
      If Flag And (Globals.eChangeFlags.Data Or Globals.eChangeFlags.Overlay) Then
         Dim m As McMMData = GetActMD(False)
         If m IsNot Nothing Then
            ' The nested And reduces to testing whether either the misc or the additional overlay
            ' bit is set.
            If (DirtyFlags And (McMMData.enumSFDirtyFlags.sfdfOverlayMisc Or
                               (DirtyFlags And McMMData.enumSFDirtyFlags.sfdfOverlayAdditional))) <> 0 Then m.SetOverlayStyle()
            ' A change that is only the category sort, or only the additional-overlay bit, does
            ' not trigger RefreshIfDirty. For example, DirtyFlags equal to sfdfOverlayAdditional
            ' masks to 0.
            If DirtyFlags <> McMMData.enumSFDirtyFlags.sfdfCatGroupsSort _
               AndAlso
               (DirtyFlags And (Not McMMData.enumSFDirtyFlags.sfdfOverlayAdditional)) <> 0 Then m.RefreshIfDirty()
         End If
      ElseIf Flag And (Globals.eChangeFlags.Selection Or
                       Globals.eChangeFlags.PanelControls Or
                       Globals.eChangeFlags.ToolButtons) Then
         If Flag And Globals.eChangeFlags.Selection Then
            Dim SelMd As McMMData = GetActMD(False)
            If SelMd IsNot Nothing Then
               If DirtyFlags And McMMData.enumSFDirtyFlags.sfdfSelectedSubFeatures Then
                  ' Only selections that come from the image are recorded as a SelectionCommand.
                  ' The selection polygon is updated for every source.
                  If DataFrom = Globals.eSource.Image Then
                     Dim comm As SelectionCommand = SelectionCommand.FromArray(
                        SelMd, enumMMSelTypes.mcmmsfAddWithReset, SelMd.SelectedSubFeatures, Globals.eSource.Image)
                     comm.Record(CType(4, McCommand.RecordOptions))
                  End If
                  SelMd.UpdateSelectionPolygon()
               End If
            End If
         End If
         UpdateToolBarButtons()
      End If
      RaiseEvent UpdateMeasurementData(Flag, DataFrom, DirtyFlags)

   End Sub

   Public Sub DeleteSelected() Implements IMcMeasurements.DeleteSelected
      On Error GoTo err

      If GetActMD(False) Is Nothing Then Exit Sub
      GetActMD(True).DeleteSelected()
      Exit Sub

err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure DeleteSelected of Class Module McMeasurements", Err)

   End Sub

   Public Sub ShowMeasurements(ByVal Flag As enumShowMeasFlags) Implements IMcMeasurements.ShowMeasurements
      If GetActMD(False) IsNot Nothing Then
         GetActMD().ShowMeasurements(Flag, -1)
      End If

   End Sub

   ''' <summary>
   ''' Returns Nothing when no image is active. Otherwise it passes CreateMD on to GetMD for that
   ''' image.
   ''' </summary>
   Friend Function GetActMD(Optional ByVal CreateMD As Boolean = True) As McMMData
      Dim im As McImage = g_ActiveImage
      If im Is Nothing Then Return Nothing
      Return GetMD(im, CreateMD)
   End Function

   ''' <summary>
   ''' Without data the function ends without a Return and so yields False.
   ''' </summary>
   Friend Function IsToolEnabled(ByVal Tool As enumMMTypesButtons,
                                 Optional ByVal Col As McMMData.CollectionSf = Nothing) As Boolean
      Dim md As McMMData = GetActMD()
      If Not md Is Nothing Then
         Return md.IsToolEnabled(Tool, Col, True)
      End If
   End Function

   ''' <summary>
   ''' The button is found late-bound by name. A missing button is ignored.
   ''' </summary>
   Private Sub CheckButton(ByVal rm As Object, ByVal Name As String, ByVal bSelect As Boolean)
      Dim b
      b = rm.GetButton(Name)
      If Not b Is Nothing Then b.Checked = bSelect
   End Sub

   Private Sub EnableButton(ByVal rm As Object, ByVal Name As String, ByVal bEnable As Boolean)
      Dim b
      b = rm.GetButton(Name)
      If Not b Is Nothing Then b.Enabled = bEnable
   End Sub

   ''' <summary>
   ''' The data passed in takes precedence over the active data. Busy data returns at once without
   ''' raising the event. With no data at all, ToolbarButtonsChanged is still raised.
   ''' </summary>
   Friend Sub UpdateToolBarButtons(Optional ByVal tmd As McMMData = Nothing)
      Dim md As McMMData = IIf(Not tmd Is Nothing, tmd, GetActMD(False))
      If Not md Is Nothing Then
         If md.m_Busy Then Exit Sub
         md.SetDirtySf(McMMData.enumSFDirtyFlags.sfdfToolButtons)
      End If
      RaiseEvent ToolbarButtonsChanged()
   End Sub

   Public Sub Archive() Implements IMcMeasurements.Archive
   End Sub

   ''' <summary>
   ''' The result is the element count, but OutArray gets one spare slot. For example, Coord indexed
   ''' 0..3 gives a five-slot OutArray whose last slot stays 0, and a return of 4. A non-array
   ''' leaves OutArray untouched and returns 0.
   ''' </summary>
   Private Function GetArrayOfSingles(
      ByVal Coord As Object,
      ByRef OutArray() As Single) _
      As Integer
      Dim i As Integer
      On Error GoTo err
      GetArrayOfSingles = 0
      If IsArray(Coord) Then
         ReDim OutArray(UBound(Coord) + 1)
         GetArrayOfSingles = UBound(Coord) + 1
         For i = LBound(Coord) To UBound(Coord)
            OutArray(i) = Coord(i)
         Next i
      End If

      Exit Function
err:
      'should NEVER be executed
      g_pApp.ShowError("Error in procedure GetArrayOfSingles of Class Module McMeasurements", Err)
   End Function
   ''' <summary>
   ''' GetActMD creates data when needed, so the result is Nothing only when no image is active.
   ''' </summary>
   Public Function Add(ByVal emmtMeasType As enumMMSTypes, ByVal Coords As Object) As McMMFeature Implements IMcMeasurements.Add
      If Not GetActMD() Is Nothing Then
         Return GetActMD().AddFromPoints(emmtMeasType, Coords)
      End If
   End Function

   ''' <summary>
   ''' Only the first sub-feature is adjusted, and the table is refreshed only when the adjustment
   ''' succeeds. A feature with no sub-features returns False.
   ''' </summary>
   Public Function SnapFeatureToImage(ByVal Feature As McMMFeature) As Boolean Implements IMcMeasurements.SnapFeatureToImage
      If Feature.AllSubFeatures.Count > 0 Then
         Dim Sf As McMMSubFeature = Feature.AllSubFeatures(0)
         SnapFeatureToImage = Sf.AutoAdjust(False)
         If SnapFeatureToImage Then
            UpdateDataTable()
         End If
      End If
   End Function

   ''' <summary>
   ''' The parents string is passed unchanged. The result is Nothing when GetMD yields no data.
   ''' </summary>
   Public Function AddDerivedMeasurement(ByVal MeasType As enumMMDTypes, Optional ByVal sParents As String = "") As List(Of McMMFeature) Implements IMcMeasurements.AddDerivedMeasurement
      If Not GetMD(Nothing, True) Is Nothing Then
         Return GetMD(Nothing, True).AddDerivedMeasurement(MeasType, sParents, Nothing)
      End If
   End Function

   ''This method selects subfeatures included in the array vSubFeatures.
   Public Sub Selection(
      ByVal SelectionFlag As enumMMSelTypes,
      ByVal vSubFeatures As Object) Implements IMcMeasurements.Selection
      ' Checks for data without creating it, then forwards the flag and sub-feature list to the
      ' data.
      If Not GetActMD(False) Is Nothing Then
         GetActMD().Selection(SelectionFlag, vSubFeatures)
      End If
   End Sub

   Public Sub ExportData(
      ByVal Destination As Object,
      ByVal Flags As mcDataExportFlags) Implements IMcMeasurements.ExportData
      Dim sData As String
      Dim Dt As McMMDataTable = GetMeasurementsObject("DataTable", False)
      Dim oDoc As XmlDocument = Nothing

      Select Case Flags
         Case mcDataExportFlags.mcdeXML
            Dim reqNode As XmlNode
            ' IsReference is also True for strings, hence the explicit String exclusion. An object
            ' reference is taken as an XmlNode to append into. A path gets a new document that is
            ' saved to it.
            If IsReference(Destination) AndAlso Not TypeOf Destination Is String Then
               reqNode = Destination
            Else
               oDoc = New XmlDocument()
               oDoc.AppendChild(
                  oDoc.CreateProcessingInstruction("xml", "version='1.0'"))
               reqNode = oDoc.CreateElement("root")
               oDoc.AppendChild(reqNode)
            End If

            GetActMD().ExportData(reqNode)
            If oDoc IsNot Nothing Then
               oDoc.Save(Destination)
            End If

         Case mcDataExportFlags.mcdeCSV,
            mcDataExportFlags.mcdeText,
            mcDataExportFlags.mcdeHTML
            ' Text formats need a non-empty path and an existing data table. Any existing file is
            ' deleted and replaced with the table text.
            If TypeName(Destination) = "String" _
               And Len(Destination) > 0 Then
               If Dt Is Nothing Then
                  Exit Sub
               End If
               sData = Dt.GetTableData(Flags)
               If My.Computer.FileSystem.FileExists(Destination) Then
                  My.Computer.FileSystem.DeleteFile(Destination)
               End If
               My.Computer.FileSystem.WriteAllText(Destination, sData, False)
            End If
      End Select
   End Sub

   Public Sub ImportMeasurements(ByVal Source As Object) Implements IMcMeasurements.ImportMeasurements
      If Not GetActMD() Is Nothing Then
         GetActMD().ImportMeasurements(Source)
      End If
   End Sub

   Public Sub ExportMeasurements(ByVal Destination As Object) Implements IMcMeasurements.ExportMeasurements
      If Not GetActMD() Is Nothing Then
         GetActMD().ExportMeasurements(Destination)
      End If
   End Sub
   Public Sub AddFeaturesAsManualMeasurements(ByVal srcFeatures As McFeatures) Implements IMcMeasurements.AddFeaturesAsManualMeasurements
      If Not GetActMD() Is Nothing Then
         GetActMD().AddFeaturesAsManualMeasurements(srcFeatures, True)
      End If
   End Sub

   Public Sub BeginUpdateBlock(ByVal bDisableUpdate As Boolean) Implements IMcMeasurements.BeginUpdateBlock
      If Not GetActMD() Is Nothing Then
         GetActMD().BeginUpdateBlock(bDisableUpdate)
      End If
   End Sub
   ''' <summary>
   ''' A distance of 0 or less opens the dialog. Distance, name and units then come from the stored
   ''' settings, overriding the arguments. The result is Nothing when no image is active or the
   ''' dialog is cancelled.
   ''' </summary>
   Public Function AutoCalibrate(
      Optional ByVal CalDist As Double = 0,
      Optional ByVal CalUnits As mcSpatialUnit = CType(4, mcSpatialUnit),
      Optional ByVal CalName As String = "Auto calibration") _
      As McSpatialCalib Implements IMcMeasurements.AutoCalibrate
      Dim bContinue As Boolean
      Dim NewCalib As McSpatialCalib

      If g_ActiveImage Is Nothing Then
         Return NewCalib
      End If
      Dim bShowCalibDialog As Boolean = CalDist <= 0
      bContinue = True
      If bShowCalibDialog Then
         bContinue = ShowCalibrationDialogM(True, "", Nothing)
         CalDist = m_CalibFeatureLength
         CalName = m_DefAutoCalibName
         CalUnits = m_LastUnits
      End If
      If bContinue Then
         NewCalib =
            g_pApp.Engine.CreateObject("McSpatialCalib")
         With NewCalib
            .Name = CalName
            ' The pixel size for the given distance comes from the host's late-bound SCalibration
            ' object and is used for both axes.
            .PixelSizeX = CObj(g_pApp).SCalibration.GetAutoPixelSize(CalDist)
            .PixelSizeY = .PixelSizeX
            .Unit = CalUnits
         End With
         g_ActiveImage.SpatialCalibration = NewCalib
         If bShowCalibDialog And m_bShowCalibDialog Then
            g_pApp.Commands.Item(
               "Application.Gadgets.SpatialCalibration").Execute("CheckState='1'")
         End If

         UpdateData(Globals.eChangeFlags.Data, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfValue)
         gManualMeasurements.Data.Refresh()
      End If

      Return NewCalib

   End Function
   Public Function LocateEdgePoints(
      ByVal vFeatures As Object, ByVal vLine As Object,
      ByRef vOutLine As Object,
      ByVal OneEdgeOnly As Boolean) As Integer Implements IMcMeasurements.LocateEdgePoints
      Dim InLine(1) As SINGLEPOINT
      Dim OutLine(1) As SINGLEPOINT

      Dim Features As McFeatures = vFeatures
      ' Only the first two points of vLine are used. The returned count and the cloned end points
      ' come from GetProfilePoints, which uses the caliper width and match length from the
      ' options.
      InLine(0) = vLine(0)
      InLine(1) = vLine(1)

      LocateEdgePoints =
         modGlobals.GetProfilePoints(m_Options.CaliperWidth,
                          m_Options.CaliperMatchLength,
                          Features, InLine, OutLine,
                          OneEdgeOnly, Nothing)
      vOutLine = OutLine.Clone
   End Function

   Private Sub m_ActView_Deactivate(ByRef bHandled As Boolean) Handles m_ActView.Deactivate
   End Sub

   Private Sub m_ActView_MouseDown(
      ByVal lMouseButton As Integer,
      ByVal lShift As Integer,
      ByVal lMouseX As Integer,
      ByVal lMouseY As Integer,
      ByRef bHandled As Boolean) Handles m_ActView.MouseDown
      ' The window handlers read m_ActWindow and m_ActView rather than their window argument, so
      ' passing Nothing here is enough.
      m_ActWindow_MouseDown(Nothing, lMouseButton,
                            lShift, lMouseX, lMouseY, bHandled)
   End Sub

   Private Sub m_ActView_MouseMove(
      ByVal lMouseButton As Integer,
      ByVal lShift As Integer,
      ByVal lMouseX As Integer,
      ByVal lMouseY As Integer,
      ByRef bHandled As Boolean) Handles _
      m_ActView.MouseMove
      m_ActWindow_MouseMove1(Nothing, lMouseButton,
                             lShift, lMouseX, lMouseY, bHandled)
   End Sub

   Private Sub m_ActView_MouseUp(
      ByVal lMouseButton As Integer,
      ByVal lShift As Integer,
      ByVal lMouseX As Integer,
      ByVal lMouseY As Integer,
      ByRef bHandled As Boolean) Handles m_ActView.MouseUp
      m_ActWindow_MouseUp1(Nothing, lMouseButton, lShift, lMouseX, lMouseY, bHandled)
   End Sub

   ''' <summary>
   ''' The old view is cleaned up first, which also clears the window and image fields. A view
   ''' showing an image is then activated. A Nothing view re-synchronises with the host's active
   ''' window, or just refreshes the table when there is none. Exceptions are swallowed.
   ''' </summary>
   Public Property View As McView
      Set(ByVal value As McView)
         CleanupView(m_ActView)
         m_ActView = value
         gActView = m_ActView
         Try
            If value IsNot Nothing Then
               If m_ActView.ImageToDisplay IsNot Nothing Then
                  ActivateView(value)
               End If
            ElseIf Not g_pApp.ActiveWindow Is Nothing Then
               m_pWindows_Activating(g_pApp.ActiveWindow, True)
            Else
               UpdateDataTable()
            End If
         Catch e As Exception

         End Try
      End Set
      Get
         Return m_ActView
      End Get
   End Property

   ''' <summary>
   ''' The units, pixel size and name of the old calibration are kept; a unit of value 1 also keeps
   ''' its name and conversion factor. The origin moves to the first feature point, and the angle
   ''' runs from the first point to the last. At least two points are required.
   ''' </summary>
   Public Function SetFeatureAsXAxis(
      ByVal vSubFeature As Object) As McSpatialCalib Implements IMcMeasurements.SetFeatureAsXAxis
      Dim OldCalib As McSpatialCalib
      Dim newCalib As McSpatialCalib
      Dim lPointCount As Integer
      Dim iCount As Double
      Dim dTmp As Double
      Dim sf As McMMSubFeature
      Dim coll
      If TypeName(vSubFeature) = "McMMSubFeature" Then
         sf = vSubFeature
      Else
         sf = Data.SubFeature(vSubFeature)
      End If

      If sf Is Nothing Then
         Return Nothing
      End If

      If g_ActiveImage Is Nothing Then
         Return Nothing
      End If

      OldCalib = g_ActiveImage.SpatialCalibration
      newCalib = g_pApp.Engine.CreateObject("McSpatialCalib")
      If OldCalib Is Nothing Then
         newCalib.Name = m_DefCalibName
      Else
         'Preserve units
         newCalib.Unit = OldCalib.Unit
         If OldCalib.Unit = CType(1, mcSpatialUnit) Then
            newCalib.UnitName = OldCalib.UnitName
            newCalib.ConversionFactor = OldCalib.ConversionFactor
         End If
         newCalib.UnitAbbrev = OldCalib.UnitAbbrev

         newCalib.PixelSizeX = OldCalib.PixelSizeX
         newCalib.PixelSizeY = OldCalib.PixelSizeY
         newCalib.Name = OldCalib.Name
         newCalib.Flags = CType(0, mccfCalibFlags)
      End If
      coll = Nothing
      lPointCount = sf.GetFeatures.GetFeaturePoints(sf.FeatureIndex, coll)
      If lPointCount < 2 Then
         Return Nothing
      End If
      With newCalib
         .PixelOriginX = coll(0).x
         .PixelOriginY = coll(0).y
         dTmp = coll(lPointCount - 1).x - coll(0).x
         ' The y difference is negated before Atan2, so a line rising on screen has a positive
         ' angle. For example, (10,50) to (60,0) gives dx 50 and −dy 50, which is 45°.
         iCount = -(coll(lPointCount - 1).y - coll(0).y)
         .AngularOffset = Math.Atan2(iCount, dTmp) * 180 / Math.PI
      End With

      g_ActiveImage.SpatialCalibration = newCalib
      gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
      gManualMeasurements.Data.Refresh()
      Return newCalib

   End Function

   Public Event ToolbarButtonsChanged As IMcMeasurements.ToolbarButtonsChangedEventHandler Implements IMcMeasurements.ToolbarButtonsChanged

   ''' <summary>
   ''' With data the data decides. Without data the image-independent rules of IsToolEnabledInit
   ''' apply.
   ''' </summary>
   Public Function IsButtonEnabled(ByVal ToolButton As enumMMTypesButtons) As Boolean Implements IMcMeasurements.IsButtonEnabled
      If Not GetActMD(False) Is Nothing Then
         Return GetActMD(True).IsButtonEnabled(ToolButton)
      End If

      Return IsToolEnabledInit(ToolButton)

   End Function

   ''' <summary>
   ''' The data is resolved once, when this function is called. The returned predicate keeps using
   ''' that data, or the no-data rules, even after the active image changes.
   ''' </summary>
   Friend Function IsButtonEnabledPredicate() As System.Predicate(Of enumMMTypesButtons)
      Dim mymd As McMMData = Nothing
      Dim im As McImage = g_ActiveImage
      If Not im Is Nothing Then
         mymd = GetMD(im, False)
      End If
      If Not mymd Is Nothing Then
         Return Function(tool As enumMMTypesButtons) mymd.IsButtonEnabled(tool)
      Else
         Return Function(tool As enumMMTypesButtons) IsToolEnabledInit(tool)
      End If
   End Function

   Friend Function IsToolEnabledInit(ByVal Tool As enumMMTypesButtons) As Boolean
      ' If file is closed, all tools are disabled
      Select Case Tool
         ' With no measurement data, these tools and commands need existing measurements or a
         ' selection, so they are disabled. Every other button is enabled whenever an image is
         ' active.
         Case enumMMTypesButtons.mmtIncrementalDistance,
               enumMMTypesButtons.mmtlSelectionTool,
               enumMMTypesButtons.mmtlAngleBetweenLines,
               enumMMTypesButtons.mmtDeleteSel,
               enumMMTypesButtons.mmtDeleteAll,
               enumMMTypesButtons.mmtSave,
               enumMMTypesButtons.mmtSend,
               enumMMTypesButtons.mmtShowAll,
               enumMMTypesButtons.mmtShowSel,
               enumMMTypesButtons.mmtHideSel,
               enumMMTypesButtons.mmtArchive,
               enumMMTypesButtons.mmtDistBetweenCenters, enumMMTypesButtons.mmtMinDist, enumMMTypesButtons.mmtMaxDist, enumMMTypesButtons.mmtFirstPt, enumMMTypesButtons.mmtLastPt, enumMMTypesButtons.mmtCenterPt, enumMMTypesButtons.mmtlSplitTool, enumMMTypesButtons.mmtlSplitApply, enumMMTypesButtons.mmtMerge, enumMMTypesButtons.mmtGrow, enumMMTypesButtons.mmtShrink
            Return False
         Case Else
            Return Not (g_ActiveImage Is Nothing)
      End Select
   End Function
   Public Sub ShowObjectWindowDlg(ByVal bShowElseHide As Boolean) Implements IMcMeasurements.ShowObjectWindowDlg
      ' The Boolean becomes a quoted CheckState of '1' or '0' in the command argument.
      g_pApp.Commands("Measure.Measurements.Gadgets.ObjectWindow").Execute("CheckState=" & IIf(bShowElseHide, "'1'", "'0'"))
   End Sub

   Public Sub ShowDataTable(ByVal bShowElseHide As Boolean) Implements IMcMeasurements.ShowDataTable
      g_pApp.Commands("Measure.Measurements.Gadgets.DataTable").Execute("CheckState=" & IIf(bShowElseHide, "'1'", "'0'"))
   End Sub

   Private Sub m_ActImage_ImageChanged(ByVal Image As McImage, ByVal Frame As McFrame) Handles m_ActImage.ImageChanged
      Dim m As McMMData = GetActMD(False)
      ' Only images that already hold measurements are marked dirty and recalculated.
      If Not m Is Nothing AndAlso m.Count > 0 Then
         m.SetDirtyMeas(McMMData.enumSFDirtyFlags.sfdfAll)
         m.DelayedOperation(3, True)
      End If

   End Sub

   Private Sub m_ActView_PropertyChanged(ByVal lPropertyDispID As mcViewPropertyDispID) Handles m_ActView.PropertyChanged
      ' When property 6511 reports a different displayed image, the View setter runs again to
      ' rebind. Property 6513 is handled as an image content change.
      If lPropertyDispID = 6511 Then
         If m_ActImage IsNot m_ActView.ImageToDisplay Then
            Me.View = m_ActView
         End If
      ElseIf lPropertyDispID = 6513 Then
         m_ActImage_ImageChanged(Nothing, Nothing)
      End If
   End Sub

   Private WithEvents m_RibbonTabItem As RibbonTabItem

   Private Sub m_RibbonTabItem_CheckedChanged(ByVal sender As Object,
                                                ByVal e As System.EventArgs) Handles m_RibbonTabItem.CheckedChanged
      ' The ribbon tab remembered when a tool was chosen is forgotten when that tab is unchecked
      ' while a tool is active.
      If (ActiveTool <> McMeasurements.enumMMTools.mmtNoTool) AndAlso (m_RibbonTabItem IsNot Nothing) AndAlso Not m_RibbonTabItem.Checked Then
         m_RibbonTabItem = Nothing
      End If
   End Sub

   Public Sub ToggleTool(ByVal newTool As enumMMTools,
                         Optional ByVal bRestart As Boolean = False)

      ' With bRestart, an already active tool passes through mmtNoTool, so the setter sees a real
      ' change and refreshes. Without it, choosing the active tool again turns it off.
      If bRestart Then
         If ActiveTool = newTool Then
            ActiveTool = enumMMTools.mmtNoTool
            ActiveTool = newTool
         Else
            ActiveTool = newTool
         End If
      Else
         If ActiveTool = newTool Then
            ActiveTool = enumMMTools.mmtNoTool
         Else
            ActiveTool = newTool
         End If
      End If
      ' A snap method that only suits certain tools is reset when another tool is chosen. Circle
      ' snapping stays only for the circle tool, and the line snap methods only for line and
      ' point-to-point. Panels are then notified. The check uses newTool even when the call turned
      ' that tool off.
      If m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapToCircle Then
         If newTool <> enumMMTools.mmtCircle Then
            m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapNone
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
         End If
      Else
         If (m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapWholeLine) Or (m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineEnds) Or (m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapLineToEdge) Then
            If newTool <> enumMMTools.mmtLine AndAlso newTool <> enumMMTools.mmtPointToPoint Then
               m_Options.SnapToImage = McMMOptions.mcmmSnapMethods.mcmmSnapNone
               gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
            End If
         End If
      End If
   End Sub

   Public Sub OnMeasurementsToolSelect(ByVal sender As Object,
                                               ByVal e As System.EventArgs)
      ' The ribbon tab is remembered only when the selection tool is about to be switched on.
      If (ActiveTool <> enumMMTools.mmtSelectionTool) Then
         m_RibbonTabItem = QuavoFen.Ribbon.Adjust.ShFns.FindRibbonTab(sender)
      Else
         m_RibbonTabItem = Nothing
      End If

      ToggleTool(enumMMTools.mmtSelectionTool)
   End Sub

   Friend Sub ShowVisibilityState()
      Dim bShow As Boolean = True
      Dim m As McMMData = GetActMD(False)
      ' Without data the overlay is reported as shown.
      If Not m Is Nothing Then bShow = m.Overlay.Visible

      DirectCast(g_pApp.Commands.Item(
         "Measure.Measurements.ShowOverlay").Instantiate(), ShowOverlayCommand).OnOff = bShow

   End Sub
   Public Sub OnMeasurementsShowOverlay(ByVal sender As Object,
                                         ByVal e As System.EventArgs)
      Dim m As McMMData = GetActMD(False)
      If Not m Is Nothing Then
         ' Flips the overlay's visibility, then updates the command's on/off state to match.
         ShowOverlay(Not m.Overlay.Visible)
         ShowVisibilityState()
      End If
   End Sub

   Private WithEvents ttTimer As System.Windows.Forms.Timer

   Private Sub ttTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttTimer.Tick
      ttTimer.Stop()
      Dim axView As System.Windows.Forms.Control = GetAxMcView(m_ActWindow)
      If axView IsNot Nothing Then
         ' The tooltip is shown only when it is not already up and the cursor is still inside the
         ' view control when the timer fires.
         If Not m_ToolTip.IsTooltipVisible AndAlso
            axView.DisplayRectangle.Contains(axView.PointToClient(System.Windows.Forms.Cursor.Position)) Then
            SetTooltipInfo()
            m_ToolTip.ShowTooltip(axView)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Returns False, which cancels the display, when no view, data or hit sub-feature exists.
   ''' Header and body are rewritten only when the header changes, so hovering the same feature
   ''' keeps the existing text.
   ''' </summary>
   Private Function SetTooltipInfo() As Boolean
      Dim axView As System.Windows.Forms.Control = GetAxMcView(m_ActWindow)
      If axView Is Nothing Then
         Return False
      End If

      Dim toolTipInfo As DevComponents.DotNetBar.SuperTooltipInfo
      Dim tmd As McMMData
      Dim tsf As McMMSubFeature
      Dim head As String


      tmd = GetMD(GetImageFromView(m_ActView, False, Nothing), False)
      If tmd Is Nothing Then
         Return False
      End If
      tsf = tmd.GetSubFeatureFromPoint(mLastImPoint, mLastRadius)
      If tsf Is Nothing Then
         Return False
      End If
      head = LocalString(m_DataWindowName) & " " & tsf.Name

      toolTipInfo = Me.m_ToolTip.GetSuperTooltip(axView)
      If Not toolTipInfo Is Nothing AndAlso Not toolTipInfo.HeaderText = head Then
         toolTipInfo.HeaderText = head
         toolTipInfo.BodyText = GetToolTipText(tsf)
         toolTipInfo.BodyImage = My.Resources.geometry_list_32
      End If

      Return True
   End Function

   Private Sub m_ToolTip_BeforeTooltipDisplay(sender As Object, e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles m_ToolTip.BeforeTooltipDisplay
      e.Cancel = Not SetTooltipInfo()
   End Sub

   ''' <summary>
   ''' This field initializer runs before the constructor body, so Class_Initialize_Renamed can
   ''' configure the tooltip.
   ''' </summary>
   Private WithEvents m_ToolTip As DevComponents.DotNetBar.SuperTooltip = New DevComponents.DotNetBar.SuperTooltip()

   Public Sub ExecuteCountOnRegions(ByVal regions As McRegions,
                                    ByVal opt As McMMOptions)
      ' Counting uses the option set passed in together with the current threshold interpretation
      ' and thresholds of the active image.
      Dim im As McImage = g_ActiveImage(True)
      ExecuteCount(opt, Nothing, regions, Nothing, Nothing, McMMData.NewFeaturesShape.nfsDefault,
                   opt.Segmentation.AutoFindPhase, MyThresholdTool.Interpretation(im),
                   MyThresholdTool.Thresholds(im), True, True, 0L, 0L)
   End Sub

   ''' <summary>
   ''' The same ribbon markup is returned for every RibbonID.
   ''' </summary>
   Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
      Return My.Resources.QuavoFen_Addins_Measurements
   End Function

   Public Shared Function GetMeasurementsData(Optional ByVal Im As McImage = Nothing, Optional ByVal CreateMD As Boolean = True) As McMMData
      Return GetMD(Im, CreateMD)
   End Function

   ''' <summary>
   ''' An out-of-range index returns False. Objects of other classes are made unpickable while the
   ''' user picks this class's objects, and are made pickable again afterwards. When the tool does
   ''' not throw, the class's indices are replaced by the selected objects' global indices.
   ''' </summary>
   Private Function SelectRefObjects(ind As Integer) As Boolean
      Dim md As McMMData = GetMD(Nothing, True)
      If (ind < 0) OrElse (ind >= md.LearningClassification.Classes.Count) Then Return False
      Dim cl As RefClass = md.LearningClassification.Classes(ind)

      For Each c As RefClass In md.LearningClassification.Classes
         If c Is cl Then Continue For
         For Each ii As Integer In c.ObjectIndices
            Dim sf As McMMSubFeature = md.SubFeature(ii)
            If sf IsNot Nothing Then
               sf.Unpickable = True
            End If
         Next
      Next

      Dim s = New McMMData.CollectionSf
      For Each ii As Integer In cl.ObjectIndices
         Dim sf As McMMSubFeature = md.SubFeature(ii)
         If sf IsNot Nothing Then s.Add(sf)
      Next
      SelectionCommand.SetSelection(md, enumMMSelTypes.mcmmsfAddWithReset, s, Globals.eSource.AnyWindow, False)

      Dim toolRef = New Tool

      Dim bCancel As Boolean = False
      Try
         With toolRef
            .Tool = eMMTool.SelectionTool
            .Interactive = True
            .FilterInput = True
            .Text = My.Resources.SelectObjects
            .Prompt = My.Resources.PleaseSelectReferenceObjectsForTheGivenCla
            .Run(md.Image)
         End With
      Catch
         ' Any exception from the interactive tool is treated as a cancel, and the class keeps its
         ' old indices.
         bCancel = True
      End Try

      For Each c As RefClass In md.LearningClassification.Classes
         If c Is cl Then Continue For
         For Each ii As Integer In c.ObjectIndices
            Dim sf As McMMSubFeature = md.SubFeature(ii)
            If sf IsNot Nothing Then
               sf.Unpickable = False
            End If
         Next
      Next

      If Not bCancel Then
         ' update class
         cl.ObjectIndices.Clear()
         For Each sf As McMMSubFeature In md.SelectedSubFeatures
            cl.ObjectIndices.Add(sf.GlobalIndex)
         Next
      End If

      Return True
   End Function

   Public Sub ShowLearningClassification()
      Dim md As McMMData = GetMD(Nothing, True)
      If md Is Nothing Then Return
      Dim form = New LearningClassifyForm()
      form.StartPosition = FormStartPosition.CenterScreen
      form.Init(md)
      Dim ret As DialogResult
      ' Retry means the user asked to pick reference objects for the active class. The form then
      ' reopens at a manual position instead of being centred again.
      Do
         ret = form.ShowDialog
         If ret <> DialogResult.Retry Then Exit Do
         SelectRefObjects(form.ActiveClassIndex)
         form.StartPosition = FormStartPosition.Manual
      Loop
      form.Dispose()
      ' The classification is applied only when the dialog closes with OK.
      If ret = DialogResult.OK Then
         ' apply parameters!
         Dim comm = New ApplyClassificationCommand()
         comm.Execute()
         comm = Nothing
      End If

   End Sub

   Public GlobalLearningClassification As LearningClassificationRecipe

End Class
