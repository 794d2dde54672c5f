' Turns measurement-overlay events into edits of the measurement data. Drawing, moving, dragging
' handles and converting objects become add, modify or move commands, and selections are applied
' and broadcast through gLocalEvents.Fire_UpdateData. The flags m_IgnoreSelectionChange,
' m_IgnoreOverlayChange, m_IgnoreChangeToolNotifications and m_Busy make handlers exit early, so
' changes this class makes to the overlay are not handled again as user input. m_RestartTool
' carries state from ToolDeselected to ToolSelected so the current tool can be selected again.
' Rebuilds are queued by feature key in gGlobKeys and run through DelayedOperation, and rows can
' also be exported as XML.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Commands.Overlays
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Application
Imports QuavoFen.Addins.ThresholdTool

Imports NMath
Imports QuavoFen.IQL.Sets.Interop
Imports QuavoFen.IQL.Display.Viewer

Partial Public Class McMMData
	Inherits McOperator
	Implements IMcUndoable
	Implements IDataAdapter

#Region "Own Variables and Types"
	
#End Region


#Region "Helper Functions"
    
    Public  Event MeasurementCreated As MeasurementCreatedEventHandler
    Public  Event FeatureCountChanged As FeatureCountChangedEventHandler
#End Region

#Region "Own Properties and Methods"
	''' <summary>
	''' Accepts an IList, an array or a single value, and resolves each item through SubFeature.
	''' Items that resolve to Nothing are dropped. A Nothing argument still calls UpdateSelection,
	''' with an empty collection. For an array declared 1 To 3, indices 1, 2 and 3 are visited.
	''' </summary>
	Public Sub Selection(ByVal SelectionFlag As McMeasurements.enumMMSelTypes, ByVal vSubFeatures As Object)
		Dim i As Integer
		Dim sf As McMMSubFeature
		Dim vItem As Object
		Dim cSel As New CollectionSf
		On Error GoTo Handler
		If Not vSubFeatures Is Nothing Then
			If TypeOf vSubFeatures Is IList Then
				For Each vItem In vSubFeatures
					sf = SubFeature(vItem)
					If Not sf Is Nothing Then
						cSel.Add(sf)
					End If
				Next vItem
			ElseIf IsArray(vSubFeatures) Then
				For i = LBound(vSubFeatures, 1) To UBound(vSubFeatures, 1)
					vItem = vSubFeatures(i)
					sf = SubFeature(vItem)
					If Not sf Is Nothing Then
						cSel.Add(sf)
					End If
				Next i
			Else
				vItem = vSubFeatures
				sf = SubFeature(vItem)
				If Not sf Is Nothing Then
					cSel.Add(sf)
				End If
			End If
		End If
		' DataFrom -1 is not 3, so UpdateSelection switches to the selection tool unless selection
		' changes are being ignored.
		UpdateSelection(cSel, -1, SelectionFlag)
		On Error GoTo 0
		Exit Sub
		
Handler: 
		g_pApp.ShowError("Error in procedure Selection of Class Module McMeasurements", Err)
	End Sub
	
	''' <summary>
	''' Does nothing when there are no rows. Only DataFrom 3 leaves the active tool alone. The same
	''' DataFrom value is passed on as the event source, so listeners can tell where the selection
	''' came from.
	''' </summary>
	Public Sub UpdateSelection(ByVal SelRows As Object, ByVal DataFrom As Short, Optional ByVal IgnoreCtrl As McMeasurements.enumMMSelTypes = McMeasurements.enumMMSelTypes.mcmmsfAdd)
		On Error GoTo Handler
		If Count = 0 Then Exit Sub
		
		Dim iAdd As McMeasurements.enumMMSelTypes = IgnoreCtrl
		If DataFrom <> 3 AndAlso Not m_IgnoreSelectionChange Then
			gManualMeasurements.ActiveTool = McMeasurements.enumMMTools.mmtSelectionTool
		End If
		SetSelection(SelRows, iAdd, DataFrom)
		gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Selection, CType(DataFrom, Globals.eSource), enumSFDirtyFlags.sfdfAll)
		On Error GoTo 0
		Exit Sub
		
Handler: 
		g_pApp.ShowError("Error in procedure UpdateSelection of Module modGlogbals2", Err)
	End Sub
	
	''' <summary>
	''' Writes one Row element per row. Cell N is the 1-based row number, the next cell holds the
	''' feature name, and one cell follows for each selected measurement. Element names have their
	''' spaces replaced with underscores; they must otherwise already be valid XML names, or
	''' CreateElement throws.
	''' </summary>
	Friend Sub ExportData(ByVal root As XmlNode)
		Dim nCols As Integer
		Dim xmlDoc As XmlDocument = root.OwnerDocument
		nCols = 2 + m_Options.SelMeasurements.Count
		
		Dim iCol As Integer
		Dim iRow As Short
		Dim sf As McMMSubFeature
		Dim xmlCell As XmlNode
		Dim xmlRow As XmlNode
		For iRow = 0 To Rows - 1
			xmlRow = xmlDoc.CreateElement("Row")
			sf = SubFeature(iRow)
			xmlCell = xmlDoc.CreateElement("N")
			xmlCell.InnerText = CStr(iRow + 1)
			xmlRow.AppendChild(xmlCell)
			xmlCell = xmlDoc.CreateElement(Replace(Trim(My.Resources.FeatureName), " ", "_"))
			xmlCell.InnerText = sf.Name
			xmlRow.AppendChild(xmlCell)
			' With 3 selected measurements nCols is 5, so iCol runs 2 to 4 and reads
			' SelMeasurements 0 to 2.
			For iCol = 2 To nCols - 1
				xmlCell = xmlDoc.CreateElement(Replace(m_Options.SelMeasurements(iCol - 2).CombinedName, " ", "_"))
				xmlCell.InnerText = m_Options.FormatNumbers(sf(m_Options.SelMeasurements(iCol - 2)), m_Options.SelMeasurements(iCol - 2).MeasDBName)
				xmlRow.AppendChild(xmlCell)
			Next iCol
			root.AppendChild(xmlRow)
		Next iRow
	End Sub
	
	''' <summary>
	''' Maps the graphic back to its sub-feature and re-measures it by running ModifyFeatureCommand,
	''' then marks the image as modified. Any exception is reported in a message box and does not
	''' propagate to the overlay.
	''' </summary>
	Private Sub RemeasureFeature(ByVal Object_Renamed As McGraphObj)
		Dim sf As McMMSubFeature = SubFeatureFromDisplObj(Object_Renamed, -1, -1)
		Try
			m_bStartDragging = False
			If Not IsNothing(sf) Then
				ModifyFeatureCommand.FromSubFeature(Me, sf).Execute()
				SetImageModified(m_Options.SaveMeasToFile, True)
			End If
		Catch ex As System.Exception
			QuavoFen.IQL.Application.Globals.MsgBox("Error " & ex.Message & " in procedure RemeasureFeature of Class Module McMeasurements")
		End Try
	End Sub
	
	Private Sub oMeasOverlay_ObjectHandleMoved(ByVal Overlay As McGraphOverlay, ByVal Object_Renamed As McGraphObj, ByVal Handle As Integer) Handles oMeasOverlay.ObjectHandleMoved
		RemeasureFeature(Object_Renamed)
	End Sub
	
	Public Sub MoveSelectedObjects(ByVal dx As Single, ByVal dy As Single)
		oMeasOverlay.MoveSelectedObjects(dx, dy, False, False)
	End Sub
	
	''' <summary>
	''' The overlay calls this once with AboutToMove = 1, which stores the start position in
	''' s_fptAboutToMovePosition, and again after the move. Moving from (10,20) to (13,18) gives dx
	''' 3 and dy -2.
	''' </summary>
	Private Sub oMeasOverlay_MoveSelected(ByVal Overlay As McGraphOverlay, ByVal Object_Renamed As McGraphObj, ByVal AboutToMove As Integer) Handles oMeasOverlay.MoveSelected
		Dim xPos As Single
		Dim yPos As Single
		On Error GoTo Handler
		If AboutToMove = 1 Then
			Object_Renamed.GetPosition(s_fptAboutToMovePosition.x, s_fptAboutToMovePosition.y)
		Else
			Object_Renamed.GetPosition(xPos, yPos)
			Dim dx As Single = xPos - s_fptAboutToMovePosition.x
			Dim dy As Single = yPos - s_fptAboutToMovePosition.y
			' A zero delta leaves no undo entry and runs no command.
			If dx = 0 And dy = 0 Then Exit Sub
			
			' The backup is pushed before the command runs, so undo restores the positions from
			' before the move.
			PushBackupMeasurements(LocalString("Selected measurements moved"), False)
			Dim oCmd As MoveSelectedObjectsCommand = New MoveSelectedObjectsCommand()
			oCmd.Cx = dx
			oCmd.Cy = dy
			oCmd.FromOverlay = True
			oCmd.Execute()
			oCmd = Nothing
		End If
		On Error GoTo 0
		Exit Sub
		
Handler: 
		g_pApp.ShowError("Error in procedure oMeasOverlay_MoveSelected of Class Module McMeasurements", Err)
	End Sub
	
	''' <summary>
	''' Rebuilds by the parent's key, so the whole parent feature is rebuilt, not only this
	''' sub-feature.
	''' </summary>
	Friend Sub RebuildSubFeature(ByVal sf As McMMSubFeature)
		Dim sKey As String = sf.Parent.Key
		RebuildObjByKey(sKey)
	End Sub
	
	Private Sub oMeasOverlay_ObjectPropertyChanged(ByVal Overlay As McGraphOverlay, ByVal Object_Renamed As McGraphObj, ByVal propertyId As Integer) Handles oMeasOverlay.ObjectPropertyChanged
		' Property ids 5 and 6 bracket a convert-to-polygon. While s_bDoingConvertToPoly is set,
		' ObjectCreated records new objects as polygons.
		If propertyId = 5 Then
			s_bDoingConvertToPoly = True
			Exit Sub
		End If
		If propertyId = 6 Then
			s_bDoingConvertToPoly = False
			' On id 6 an undo backup is pushed only when one of these NotifyContext bits is set;
			' otherwise the flag is just cleared.
			If (CInt(Overlay.NotifyContext) And 28672) <> 0 Then
				Dim sUndoName As String = My.Resources.sConvertToPoly
				PushBackupMeasurements(sUndoName, True)
				Exit Sub
			End If
		Else
			Dim propId As mcMcOvrLibPropertyIDs = CType(propertyId, mcMcOvrLibPropertyIDs)
			If propId = 10403 Then
				g_pApp.Commands("Application.Gadgets.AutoTracingOptions").Execute(String.Format("Checked=""{0}""", True))
			ElseIf propId = 1 OrElse propId = 2 Then
				g_pApp.Commands("Measure.Measurements.Gadgets.Options").Execute("CheckState='1'")
			End If
			' Masking with -1 only tests that NotifyContext is non-zero. Property 10093
			' re-measures the object unless bit 16384 is set.
			If (CInt(Overlay.NotifyContext) And -1) <> 0 AndAlso propertyId = 10093 AndAlso (CInt(Overlay.NotifyContext) And 16384) = 0 Then
				RemeasureFeature(Object_Renamed)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Ignores empty keys and keys with no matching feature. Otherwise it queues the key and runs
	''' operation 2, which DelayedOperation executes at once because only 3 and 4 are deferred.
	''' </summary>
	Private Sub RebuildObjByKey(ByVal Key As Object)
		On Error GoTo Handler
		If Len(Key) = 0 Then Exit Sub
		
		If Not Item(Key) Is Nothing Then
			gGlobKeys.Add(Key)
			DelayedOperation(2, True)
		End If
		On Error GoTo 0
		Exit Sub
		
Handler: 
		g_pApp.ShowError("Error in procedure RebuildObjByKey of Class Module McMeasurements", Err)
	End Sub
	
	''' <summary>
	''' gDelayedOper holds a single value, so a second call before the timer fires replaces the
	''' pending operation. Operations 3 and 4 with bDelay set wait on one lazily created 100 ms
	''' WinForms timer, which is reused on later calls. Every other case runs TimerFiredProc
	''' synchronously.
	''' </summary>
	Friend Sub DelayedOperation(ByVal Oper As Integer, Optional ByVal bDelay As Boolean = True)
		gDelayedOper = Oper
		If bDelay Then
			If Oper = 3 OrElse Oper = 4 Then
				If gDelayTimer Is Nothing Then
					gDelayTimer = New System.Windows.Forms.Timer()
					gDelayTimer.Interval = 100
					AddHandler gDelayTimer.Tick, AddressOf FormTimerFired
				End If
				gDelayTimer.Start()
			Else
				TimerFiredProc()
			End If
		Else
			TimerFiredProc()
		End If
	End Sub
	
	''' <summary>
	''' Parent-feature data is marked dirty only when a parent-name measurement is among the
	''' selected measurements.
	''' </summary>
	Friend Sub SetDirtyParents()
		If m_Options.SelMeasurements.ContainsMeas("mAnyParentName") Then
			SetDirtyAllFeatures(enumSFDirtyFlags.sfdfParentFeature)
		End If
	End Sub
	
	''' <summary>
	''' Always drops the temporary feature. Result points are reset only on request, and the points
	''' object itself is kept.
	''' </summary>
	Private Sub CleanupTempFeature(Optional ByVal bCleanPts As Boolean = False)
		If Not (m_tmpMMFeature Is Nothing) Then
			m_tmpMMFeature.Reset()
			m_tmpMMFeature = Nothing
		End If
		
		If bCleanPts AndAlso Not (m_resultsPoints Is Nothing) Then
			m_resultsPoints.Reset()
		End If
	End Sub
	
	Private Sub oMeasOverlay_ToolDeselected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer) Handles oMeasOverlay.ToolDeselected
		' m_Busy returns before anything else. The auto-tracing option is unchecked for polygon
		' tools even when tool notifications are ignored, because that test comes first.
		If m_Busy Then Exit Sub
		
		If GraphObjClassName = "CmGraphObjPoly" Then g_pApp.Commands("Application.Gadgets.AutoTracingOptions").Execute(String.Format("Checked=""{0}""", False))
		
		If m_IgnoreChangeToolNotifications Then Exit Sub

		Try
			Dim oTool As IMcGraphToolServer = Overlay.ActiveTool
			Dim lResults As McPoints
			Dim oPopMenu As Object = Nothing
			' When flag 32768 is set, the tool's CommandData points are recorded as a new feature
			' of the active type. When 16384 is set, temporary data and result points are
			' discarded. Both paths set m_RestartTool, even for an empty or missing point list, so
			' the next ToolSelected selects the current tool again.
			If oTool.CommandFlags(32768) = 32768 Then
				CleanupTempFeature()
				oTool.CommandFlags(-1) = 128
				lResults = CType(oTool.CommandData, McPoints)
				If Not (lResults Is Nothing) Then
					If lResults.Count > 0 Then
						AddCommand.FromTool(Me, CType(m_ActiveTool, McMeasurements.enumMMSTypes), lResults, oTool).Record()
						m_RestartTool = True
					Else
						m_RestartTool = True
					End If
				Else
					m_RestartTool = True
				End If
			ElseIf oTool.CommandFlags(16384) = 16384 Then
				CleanupTempFeature(True)
				m_RestartTool = True
			Else
				' With neither flag set, no measurement tool is active any more, and listeners
				' refresh their tool buttons.
				m_ActiveTool = McMeasurements.enumMMTypes.mmttNone
				gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.ToolButtons, Globals.eSource.AnyWindow, enumSFDirtyFlags.sfdfAll)
			End If
			SetCurAutoAdjust(False)
		Catch ex As System.Exception
			QuavoFen.IQL.Application.Globals.MsgBox(ex.Message)
		End Try
	End Sub
	''' <summary>
	''' Returns False when there are no features. Otherwise it reads the first point of the last
	''' feature and removes that feature from the caller's mcPoints. With 3 features it reads index
	''' 2 and leaves 2 features. The point is then passed, with the current region count, to
	''' FindCircleAroundPoint.
	''' </summary>
	Friend Function CreateSnappedCircle(ByVal mcPoints As McPoints, ByVal mcRegions As McRegions, ByVal bIterative As Boolean) As Boolean
		If mcPoints.Count = 0 Then Return False
		
		Dim Pt As SINGLEPOINT
		Dim convertedObj As Object = Nothing
		mcPoints.GetFeaturePoints(mcPoints.Count - 1, convertedObj)
		Pt = CType(convertedObj(0), SINGLEPOINT)
		mcPoints.RemoveFeature(mcPoints.Count - 1)
		
		Return FindCircleAroundPoint(m_Options, Pt, mcRegions, mcRegions.Count, bIterative)
	End Function
	''' <summary>
	''' Returns the command even when it is not recorded, so the caller can use it. A Nothing from
	''' FromFeature is passed through.
	''' </summary>
	Private Function CreateFeature(ByVal Object_Renamed As McGraphObj, ByVal bRecord As Boolean) As AddCommand
		Dim oCmd As AddCommand = AddCommand.FromFeature(Me, CType(m_ActiveTool, McMeasurements.enumMMSTypes), Object_Renamed, bRecord)
		If Not (oCmd Is Nothing) Then
			If bRecord Then oCmd.Record()
		End If
		Return oCmd
	End Function
	
	Private Sub oMeasOverlay_ObjectCreated(ByVal Overlay As McGraphOverlay, ByVal Object_Renamed As McGraphObj) Handles oMeasOverlay.ObjectCreated
		If m_IgnoreOverlayChange Then Exit Sub
		' Objects that already carry UserData are skipped.
		If Object_Renamed.UserData <> Nothing Then Exit Sub

		m_bStartDragging = False
		If s_bDoingConvertToPoly Then
			m_ActiveTool = McMeasurements.enumMMTypes.mmttPolygon
		End If
		CreateFeature(Object_Renamed, True)
	End Sub
	
	''' <summary>
	''' Maps a toolbar button to its identifier string. No tool, and any value not listed, give an
	''' empty string.
	''' </summary>
	Private Function ToolIDStr(ByVal Tool As McMeasurements.enumMMTypesButtons) As String
		Dim lpc As String = ""
		
		Select Case Tool
			Case McMeasurements.enumMMTypesButtons.mmtlNoTool
				lpc = ""
			Case McMeasurements.enumMMTypesButtons.mmtlSelectionTool
				lpc = "mmtSelectionTool"
			Case McMeasurements.enumMMTypesButtons.mmtlLine
				lpc = "mmtLine"
			Case McMeasurements.enumMMTypesButtons.mmtlPointToPoint
				lpc = "mmtPointToPoint"
			Case McMeasurements.enumMMTypesButtons.mmtlPolygonalLine
				lpc = "mmtPolygonalLine"
			Case McMeasurements.enumMMTypesButtons.mmtlPolygon
				lpc = "mmtPolygon"
			Case McMeasurements.enumMMTypesButtons.mmtlCircle
				lpc = "mmtCircle"
			Case McMeasurements.enumMMTypesButtons.mmtlEllipse
				lpc = "mmtEllipse"
			Case McMeasurements.enumMMTypesButtons.mmtlRectangle
				lpc = "mmtRectangle"
			Case McMeasurements.enumMMTypesButtons.mmtlSplitTool
				lpc = "mmtSplitTool"
			Case McMeasurements.enumMMTypesButtons.mmtlBestFitCircle
				lpc = "mmtBestFitCircle"
			Case McMeasurements.enumMMTypesButtons.mmtBestFitArc
				lpc = "mmtBestFitArc"
				
			Case McMeasurements.enumMMTypesButtons.mmtlPitchWithLine
				lpc = "mmtPitchWithLine"
			Case McMeasurements.enumMMTypesButtons.mmtlAngle
				lpc = "mmtAngle"
			Case McMeasurements.enumMMTypesButtons.mmtlAngleBetweenLines
				lpc = "mmtAngleBetweenLines"
			Case McMeasurements.enumMMTypesButtons.mmtDistBetweenCenters
				lpc = "mmtDistBetweenCenters"
			Case McMeasurements.enumMMTypesButtons.mmtMinDist
				lpc = "mmtMinDist"
			Case McMeasurements.enumMMTypesButtons.mmtMaxDist
				lpc = "mmtMaxDist"
			Case McMeasurements.enumMMTypesButtons.mmtFirstPt
				lpc = "mmtFirstPt"
			Case McMeasurements.enumMMTypesButtons.mmtLastPt
				lpc = "mmtLastPt"
			Case McMeasurements.enumMMTypesButtons.mmtCenterPt
				lpc = "mmtCenterPt"
			Case McMeasurements.enumMMTypesButtons.mmtlManualTag
				lpc = "mmtManualTag"
			Case McMeasurements.enumMMTypesButtons.mmtlBestFitLine
				lpc = "mmtBestFitLine"
				
			Case McMeasurements.enumMMTypesButtons.mmtDeleteSel
				lpc = "mmtDeleteSel"
			Case McMeasurements.enumMMTypesButtons.mmtDeleteAll
				lpc = "mmtDeleteAll"
				
			Case McMeasurements.enumMMTypesButtons.mmtOptions
				lpc = "mmtOptions"
			Case McMeasurements.enumMMTypesButtons.mmtSend
				lpc = "mmtSend"
			Case McMeasurements.enumMMTypesButtons.mmtStats
				lpc = "mmtStats"
				
			Case McMeasurements.enumMMTypesButtons.mmtShowAll
				lpc = "mmtShowAll"
			Case McMeasurements.enumMMTypesButtons.mmtShowSel
				lpc = "mmtShowSel"
			Case McMeasurements.enumMMTypesButtons.mmtHideSel
				lpc = "mmtHideSel"
			Case McMeasurements.enumMMTypesButtons.mmtArchive
				lpc = "mmtArchive"
		End Select
		
		ToolIDStr = lpc
	End Function
	
	Private Sub DelayedSelectionUpdate()
		
	End Sub
	
	Private Sub oMeasOverlay_ObjectSelected(ByVal Overlay As McGraphOverlay, ByVal Object_Renamed As McGraphObj) Handles oMeasOverlay.ObjectSelected
		If m_IgnoreSelectionChange Then Exit Sub
		On Error GoTo Handler
		Dim sf As McMMSubFeature = SubFeatureFromDisplObj(Object_Renamed, -1, -1)
		If sf Is Nothing Then Exit Sub
		
		' The guard stays set while the sub-feature is selected, so the selection notifications
		' this raises are not handled again. The error path clears the guard too.
		m_IgnoreSelectionChange = True
		sf.Selected = True
		If m_Options.ShowPreviewCrossBars Then sf.Refresh()
		m_IgnoreSelectionChange = False
		
		On Error GoTo 0
		Exit Sub
		
Handler: 
		m_IgnoreSelectionChange = False
		g_pApp.ShowError("Error in procedure oMeasOverlay_ObjectSelected of Class Module McMeasurements", Err)
	End Sub
	
	Private Sub oMeasOverlay_ToolSelected(ByVal Overlay As McGraphOverlay, ByVal Tool As Object, ByVal GraphObjClassName As String, ByVal TemplateID As Integer) Handles oMeasOverlay.ToolSelected
		If m_IgnoreChangeToolNotifications Then Exit Sub
		If m_Busy Then Exit Sub
		' An empty class name means no tool is active. A restart requested by ToolDeselected is
		' used once, to select the current tool again. Otherwise the state follows the overlay:
		' the selection tool or no tool, with draw objects removed.
		If Len(GraphObjClassName) = 0 Then
			'  No tool is selected
			If m_RestartTool Then
				m_RestartTool = False
				SelectCurrentTool()
			Else
				If Not Overlay Is Nothing AndAlso Not Overlay.ActiveTool Is Nothing AndAlso Overlay.ActiveTool.ToolClassName = "McGraphToolSelect" Then
					ActiveTool = McMeasurements.enumMMTools.mmtSelectionTool
				Else
					ActiveTool = McMeasurements.enumMMTools.mmtNoTool
				End If
				gManualMeasurements.RemoveDrawObjects(Nothing)
			End If
		End If
		
		
		' Unless an early exit was taken, the data table and toolbar are refreshed for every tool
		' change.
		UpdateDataTable(enumSFDirtyFlags.sfdfAll)
		
		gManualMeasurements.UpdateToolBarButtons(Me)
	End Sub
	
	Public Sub ShowOverlay(ByVal bShow As Boolean)
		If oMeasOverlay Is Nothing Then Exit Sub
		' Visible is assigned only when it differs from the requested value.
		If oMeasOverlay.Visible <> bShow Then oMeasOverlay.Visible = bShow
	End Sub
	
	''' <summary>
	''' The caller's ignore-selection flag is saved and restored, so deletions raise no selection
	''' handling. colParents uses each parent key as its own key, so each parent is queued at most
	''' once.
	''' </summary>
	Private Sub DeleteListOfSubFeatures(ByVal cSelectedSubFeatures As Object)
		Dim key As Object
		Dim Parent As String
		Dim colParents As Collection
		Dim Feat As McMMFeature
		Dim sf As McMMSubFeature
		Dim bIgnoreSelCh As Boolean
		
		bIgnoreSelCh = m_IgnoreSelectionChange
		m_IgnoreSelectionChange = True
		
		colParents = New Collection
		For Each sf In cSelectedSubFeatures
			On Error GoTo Hndl
			' Best-fit points, point-to-point lines and sub-features of blob parents are deleted
			' one by one, and their parent is queued for a rebuild. Any other sub-feature removes
			' its whole parent, which is also taken off the rebuild queue.
			If (sf.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffBFPoint) <> 0 OrElse (sf.Flags And McMMSubFeature.mcmmsfFlags.mcmmsffPPLine) <> 0 OrElse sf.Parent.IsBlob Then
				If Not (sf.Parent Is Nothing) Then
					Parent = sf.Parent.Key
					sf.Parent.DeleteSubFeature(sf)
					On Error Resume Next
					If colParents.Contains(Parent) = False Then colParents.Add(Parent, Parent)
				End If
			Else
				Parent = sf.Parent.Key
				Remove(sf.Parent.Key)
				If colParents.Count > 0 Then
					If colParents.Contains(Parent) Then colParents.Remove(Parent)
				End If
			End If
' Both the normal path and the error path reach this label, so an error skips only the current
' item and the error state is reset before the next one.
Hndl: 
			On Error GoTo -1
			Err.Clear()
			On Error GoTo 0
		Next sf
		
		' The caller's collection is emptied after deletion. Each queued parent is then rebuilt,
		' and removed when its rebuilt name is empty.
		cSelectedSubFeatures.Clear()
		For	Each key In colParents
			Feat = Item(key)
			Feat.Rebuild(False) '  Parent = False,  this is a subfeature
			If Feat.Name = "" Then
				Remove(key) '  N.B: if parent is yanked, then the subfeatures have been removed already
			End If
		Next key
		
		m_IgnoreSelectionChange = bIgnoreSelCh
	End Sub
#End Region

End Class
