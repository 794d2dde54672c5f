' Lays out, labels and stitches the tile bitmaps of a tiling document, where each tile is a
' graphic object carrying McUserData. GetBitmapsByRows groups tiles into rows by vertical overlap,
' ordered top to bottom and left to right. That grouping feeds UpdateShiftsAndRanks, which writes
' per-tile offset and order text, and UpdateColumnsRowsCount, which derives the grid size.
' AutoStitchingByOrder chains tiles in StitchingOrder, placing each against its predecessor from a
' pattern-matched offset. A red polyline shows that order while it is being set. Public edits are
' wrapped in BeginInit/EndInit, followed by Backup and an ImagesChanged event.
Imports System.Drawing
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.ObjectManager

Partial Public Class McTilingDocument
	Implements ComponentModel.ISupportInitialize, IMcDocument, IMcUndoable

	Friend Sub UpdateShiftsAndRanks(mcTiling As McTiling, alRows As ArrayList)
		Dim mcTilingP = CType(mcTiling, IMcTiling)
		' The array holds six values per tile in row order: X shift x, y, rank, then Y shift x, y,
		' rank, as read by GetShiftStr.
		Dim dShiftsAndRanks = CType(mcTilingP.GetTilingShiftsAndRanks, Double())
		Dim mSequence = mcTilingP.GetTileOrder
		Dim lSequence As Int64()
		' Each entry of the tile order is a tile index, and its position in the order is stored
		' 1-based at that index. For example, order {2,0,1} gives lSequence = {2,3,1}. Orders with
		' a single entry produce no order text.
		If mSequence.GetUpperBound(0) > 0 Then
			ReDim lSequence(mSequence.GetUpperBound(0))
			Dim i As Int64 = 0
			For Each l As Int64 In mSequence
				lSequence(l) = i + 1
				i += 1
			Next
		End If

		' iBitmap counts tiles across all rows, so it must visit tiles in the same row-major order
		' the shift array uses.
		Dim iBitmap As Integer = 0
		For Each rowBitmaps As ArrayList In alRows
			For Each bitmap As McGraphObj In rowBitmaps
				Dim csComment As String = ""
				Dim csShift = GetShiftStr(dShiftsAndRanks, iBitmap, True)
				If csShift.Length > 0 Then csComment += vbNewLine + csShift
				csShift = GetShiftStr(dShiftsAndRanks, iBitmap, False)
				If csShift.Length > 0 Then csComment += vbNewLine + csShift

				If Not (lSequence Is Nothing) AndAlso lSequence.GetUpperBound(0) >= iBitmap Then
					csComment += vbNewLine + My.Resources.sOrder + " " + lSequence(iBitmap).ToString()
				End If

				CType(bitmap.UserData, McUserData).OffsetInfo = csComment

				iBitmap += 1
			Next
		Next

		' Tile labels are refreshed only after every OffsetInfo has been set.
		For Each mcBitmap As McGraphObj In GetGraphObjBitmaps()
			UpdateRectText(CType(mcBitmap, McGraphObjRect))
		Next
	End Sub

	Friend Function GetShiftStr(ShiftsAndRanks As Double(), i As Integer, bXElseY As Boolean) As String
		' This returns empty when the array is missing or lacks all six values for tile i. For
		' tile 2 it needs at least 18 entries.
		If (ShiftsAndRanks Is Nothing OrElse (ShiftsAndRanks.GetUpperBound(0) + 1) < ((i + 1) * 6)) Then Return ""

		Dim j As Integer = IIf(bXElseY, 0, 3)
		Dim csOffset As String = IIf(bXElseY, "→", "↓")
		' For the Y shift of tile 2, j = 3, so the offsets are read from indices 15 and 16 and the
		' rank from index 17. A rank of 0 is shown as "*", and offsets are rounded to whole
		' numbers.
		Dim dRank As Double = ShiftsAndRanks(i * 6 + j + 2)
		Dim csRank As String = IIf(dRank = 0, "*", String.Format("{0:F3}", dRank))
		Return String.Format(My.Resources.sOffset + " {0} {1:0},{2:0} ({3})", csOffset, ShiftsAndRanks(i * 6 + j + 0), ShiftsAndRanks(i * 6 + j + 1), csRank)
	End Function

	''' <summary>
	''' Every tile produces its own row, so rows found more than once collapse on the centre Y of
	''' their leftmost tile. The first row stored for a key wins.
	''' </summary>
	Private Function GetBitmapsByRows(bitmaps As ArrayList) As ArrayList
		Dim result As New ArrayList
		Dim dictionaryRowBitmaps As New Dictionary(Of Single, ArrayList)

		For Each mcBitmap As McGraphObj In bitmaps
			Dim alRowBitmaps = GetBitmapsByRow(mcBitmap, bitmaps)
			Dim fCenterX As Single, fCenterY As Single
			CType(alRowBitmaps(0), McGraphObj).GetCenter(fCenterX, fCenterY)
			If Not dictionaryRowBitmaps.ContainsKey(fCenterY) Then dictionaryRowBitmaps.Add(fCenterY, alRowBitmaps)
		Next
		' SortDictionary rebuilds the dictionary with keys added in ascending Y, and the rows are
		' then read back from its values.
		SortDictionary(dictionaryRowBitmaps)
		For Each alRowBitmaps As ArrayList In dictionaryRowBitmaps.Values
			result.Add(alRowBitmaps)
		Next

		Return result
	End Function

	''' <summary>
	''' A tile joins the row when its centre Y lies strictly between the two vertical bounds of the
	''' reference tile. The row is then ordered by ComparerX.
	''' </summary>
	Private Function GetBitmapsByRow(refBitmap As McGraphObj, bitmaps As ArrayList) As ArrayList
		Dim result As New ArrayList
		Dim top = 0.0F, left = 0.0F, right = 0.0F, bottom = 0.0F
		CType(refBitmap, IMcGraphObj2).GetBounds(left, bottom, right, top)

		For Each mcBitmap2 As McGraphObj In bitmaps
			Dim center2x As Single, center2y As Single
			CType(mcBitmap2, IMcGraphObj2).GetCenter(center2x, center2y)
			If bottom < center2y And center2y < top Then result.Add(mcBitmap2)
		Next
		result.Sort(New ComparerX)
		Return result
	End Function

	''' <summary>
	''' This is ByRef because the caller's dictionary is replaced by a new one built from the sorted
	''' keys.
	''' </summary>
	Private Sub SortDictionary(ByRef dictionary As Dictionary(Of Single, ArrayList))
		Dim result As New Dictionary(Of Single, ArrayList)
		Dim myKeys((dictionary.Count) - 1) As Single

		dictionary.Keys.CopyTo(myKeys, 0)
		Array.Sort(myKeys)

		For Each mySort As Single In myKeys
			result.Add(mySort, dictionary(mySort))
		Next
		dictionary = result
	End Sub

	''' <summary>
	''' Width and height are minimised independently, so 640x480 and 512x600 give 512x480. The list
	''' must not be empty.
	''' </summary>
	Private Function GetMinSize(alBitmaps As ArrayList) As Drawing.Size
		Dim size As New Drawing.Size
		size.Width = CType(alBitmaps(0).UserData, McUserData).Image.Width
		size.Height = CType(alBitmaps(0).UserData, McUserData).Image.Height

		For Each mcBitmap As McGraphObj In alBitmaps
			size.Width = Math.Min(size.Width, CType(mcBitmap.UserData, McUserData).Image.Width)
			size.Height = Math.Min(size.Height, CType(mcBitmap.UserData, McUserData).Image.Height)
		Next
		Return size
	End Function

	Public Sub AutoStitchingByOrder()
		Dim alBitmaps As New ArrayList

		' m_bCalculating stays set for the whole run and is announced through OptionsChanged
		' before any tile moves.
		m_bCalculating = True
		RaiseEvent OptionsChanged(Me)
		For Each mcBitmap As McGraphObj In GetGraphObjBitmaps()
			If CType(mcBitmap.UserData, McUserData).StitchingOrder >= 0 Then alBitmaps.Add(mcBitmap)
		Next
		BeginInit()
		alBitmaps.Sort(New ComparerStitchingOrder)
		' Tiles are stitched in consecutive pairs (0-1, 1-2, ...), so each tile is placed relative
		' to one already moved. The first failed match stops the chain, leaving later tiles where
		' they were.
		For iBitmap As Integer = 0 To alBitmaps.Count - 2
			If Not AutoStitchingByOrder(alBitmaps(iBitmap), alBitmaps(iBitmap + 1)) Then Exit For
		Next
		EndInit()
		Backup()
		m_bCalculating = False
		RaiseEvent ImagesChanged(Me, True)
	End Sub

	''' <summary>
	''' Finds the nearest corner pair, matches the images in the area around it, and repositions B
	''' from A's corner 0 plus or minus the offset. B keeps its image's pixel size. It returns the
	''' calculator's result.
	''' </summary>
	Private Function AutoStitchingByOrder(mcBitmapA As McGraphObj, mcBitmapB As McGraphObj) As Boolean
		Dim oOffsetCalculator As New McOffsetCalculator(McApplication.ThisApplication)
		Dim iDockPointA As Integer, iDockPointB As Integer
		Dim tRectFs(1) As RectangleF
		Dim bOK As Boolean

		Dim tRefPointA(3) As LONGPOINT
		Dim tRefPointB As LONGPOINT

		GetRefPoints(mcBitmapA, mcBitmapB, iDockPointA, iDockPointB)
		SetPatternMatchingArea(mcBitmapA, iDockPointA, mcBitmapB, iDockPointB, tRectFs, False)
		oOffsetCalculator.SetVaribles(m_mcCorrelationMethod, m_iOverlapX, m_iOverlapY, m_mcPreFilterType, mcBitmapA, iDockPointA, mcBitmapB, iDockPointB, tRectFs)
		bOK = oOffsetCalculator.Calculate()
		' The matching area is removed whether or not the calculation succeeded.
		RemovePatternMatchingArea()
		If bOK Then
			Dim iDX As Integer = oOffsetCalculator.OffsetX, iDY As Integer = oOffsetCalculator.OffsetY
			DirectCast(mcBitmapA, IMcGraphObj2).GetPoints(-1, tRefPointA)
			tRefPointB.x = CType(mcBitmapB.UserData, McUserData).Image.Width
			tRefPointB.y = CType(mcBitmapB.UserData, McUserData).Image.Height
			' The sign of the offset depends on which corners met. Corner pairs not listed here
			' leave B unmoved even though the match succeeded.
			If ((iDockPointA = 0) And (iDockPointB = 3) Or (iDockPointA = 1) And (iDockPointB = 2)) Then
				' Handles 1 and 5 take opposite corners, as in MoveBy, so B's second corner is its
				' first plus its image width and height.
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(1, tRefPointA(0).x - iDX, tRefPointA(0).y - iDY)
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(5, tRefPointA(0).x - iDX + tRefPointB.x, tRefPointA(0).y - iDY + tRefPointB.y)
			ElseIf ((iDockPointA = 1) And (iDockPointB = 0) Or (iDockPointA = 2) And (iDockPointB = 3)) Then
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(1, tRefPointA(0).x + iDX, tRefPointA(0).y + iDY)
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(5, tRefPointA(0).x + iDX + tRefPointB.x, tRefPointA(0).y + iDY + tRefPointB.y)
			ElseIf ((iDockPointA = 2) And (iDockPointB = 1) Or (iDockPointA = 3) And (iDockPointB = 0)) Then
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(1, tRefPointA(0).x + iDX, tRefPointA(0).y + iDY)
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(5, tRefPointA(0).x + iDX + tRefPointB.x, tRefPointA(0).y + iDY + tRefPointB.y)
			ElseIf ((iDockPointA = 3) And (iDockPointB = 2) Or (iDockPointA = 0) And (iDockPointB = 1)) Then
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(1, tRefPointA(0).x - iDX, tRefPointA(0).y - iDY)
				DirectCast(mcBitmapB, IMcGraphObj2).SetHandle(5, tRefPointA(0).x - iDX + tRefPointB.x, tRefPointA(0).y - iDY + tRefPointB.y)
			End If
		End If
		Return bOK
	End Function

	''' <summary>
	''' Tries all 16 corner pairs and keeps the pair with the smallest squared distance. Ties keep
	''' the earliest pair, starting from (0,0). For example, A's corner 1 at (100,0) and B's corner
	''' 0 at (98,2) give 8.
	''' </summary>
	Private Sub GetRefPoints(mcBitmapA As McGraphObj, mcBitmapB As McGraphObj, ByRef iPointA As Integer, ByRef iPointB As Integer)
		Dim dDistance As Double, dTempDistance As Double
		Dim tRefPointA(3) As LONGPOINT, tRefPointB(3) As LONGPOINT
		DirectCast(mcBitmapA, IMcGraphObj2).GetPoints(-1, tRefPointA)
		DirectCast(mcBitmapB, IMcGraphObj2).GetPoints(-1, tRefPointB)
		iPointA = 0 : iPointB = 0
		dDistance = Math.Pow(tRefPointA(0).x - tRefPointB(0).x, 2) + Math.Pow(tRefPointA(0).y - tRefPointB(0).y, 2)

		For i As Integer = 0 To 3
			For j As Integer = 0 To 3
				dTempDistance = Math.Pow(tRefPointA(i).x - tRefPointB(j).x, 2) + Math.Pow(tRefPointA(i).y - tRefPointB(j).y, 2)
				If dDistance > dTempDistance Then
					iPointA = i : iPointB = j : dDistance = dTempDistance
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Runs only when no polyline exists. While it is shown, tiles are made non-movable and
	''' non-anchored, and m_iStitchingOrder restarts at 0 for the order being entered.
	''' </summary>
	Public Sub AddStitchingOrderPolyline()
		If m_mcPLStitchingOrder Is Nothing Then
			m_mcPLStitchingOrder = DirectCast(m_mcGraphOverlay.Add("McGraphObjPoly", , False), McGraphObjPoly)
			m_mcPLStitchingOrder.Style(mcGraphObjStyle.mcGraphObjStyleSelectable) = 0
			m_mcPLStitchingOrder.Style(mcGraphObjStyle.mcGraphObjStyleResizable) = 0
			m_mcPLStitchingOrder.LineEnding(mcGraphObjWhichEnd.mcGraphObjStartLineEnding) = mcGraphObjLineEnding.mcGraphObjLineEndingArrow
			m_mcPLStitchingOrder.LineEnding(mcGraphObjWhichEnd.mcGraphObjEndLineEnding) = mcGraphObjLineEnding.mcGraphObjLineEndingOpenArrow
			m_mcPLStitchingOrder.BorderColor = RGB(255, 0, 0)
			m_mcPLStitchingOrder.BorderWidth = 3
			m_mcPLStitchingOrder.ZoomWithImageLimit = 10
			m_mcPLStitchingOrder.NotifyCreationComplete()
			UpdateStitchingOrderPolyline()
			m_mcGraphOverlay.Deselect()
			For Each mcBitmap As McGraphObj In GetGraphObjBitmaps()
				mcBitmap.Style(mcGraphObjStyle.mcGraphObjStyleMovable) = 0
				mcBitmap.Style(mcGraphObjStyle.mcGraphObjStyleAnchored) = 0
			Next
			m_iStitchingOrder = 0
			m_bWaitingStitchingOrder = True
		End If
	End Sub

	Public Sub UpdateStitchingOrderPolyline()
		If Not (m_mcPLStitchingOrder Is Nothing) Then
			' The points are rebuilt from the current order each time, through the centres of
			' tiles whose StitchingOrder is non-negative.
			m_mcPLStitchingOrder.RemovePoint(-1)
			Dim alBitmaps As ArrayList = GetGraphObjBitmaps()
			alBitmaps.Sort(New ComparerStitchingOrder)
			For Each mcBitmap As McGraphObj In alBitmaps
				If CType(mcBitmap.UserData, McUserData).StitchingOrder >= 0 Then
					Dim fCenterX As Single, fCenterY As Single
					mcBitmap.GetCenter(fCenterX, fCenterY)
					m_mcPLStitchingOrder.AddPoints(New Single() {fCenterX, fCenterY})
				End If
			Next
		End If
	End Sub

	Public Sub RemoveStitchingOrderPolyline()
		If Not (m_mcPLStitchingOrder Is Nothing) Then
			m_mcPLStitchingOrder.Remove()
			m_mcPLStitchingOrder = Nothing
			m_mcGraphOverlay.Deselect()
			For Each mcBitmap As McGraphObj In GetGraphObjBitmaps()
				' This restores the movable and anchored styles that AddStitchingOrderPolyline
				' cleared.
				mcBitmap.Style(mcGraphObjStyle.mcGraphObjStyleMovable) = mcGraphObjStyle.mcGraphObjStyleMovable
				mcBitmap.Style(mcGraphObjStyle.mcGraphObjStyleAnchored) = mcGraphObjStyle.mcGraphObjStyleAnchored
			Next
			m_bWaitingStitchingOrder = False
		End If
	End Sub

	Private Sub UpdateColumnsRowsCount()
		Dim iCount As Integer, iRowCount As Integer
		Dim alRows As ArrayList
		Dim alRow As ArrayList

		Select Case m_mcAlignMode
			Case McAlignMode.mcaiCascade
				m_iColumns = 0 : m_iRows = 0
			' In row mode, columns become the longest row, capped by any smaller non-zero setting.
			' Rows become 0 once a row differs from the longest so far. Rows of 3,3,2 give 3
			' columns and 0 rows.
			Case McAlignMode.mcaiRows
				alRows = GetBitmapsByRows(GetGraphObjBitmaps())
				If alRows.Count > 0 Then
					alRow = DirectCast(alRows(0), ArrayList)
					iCount = alRow.Count
					iRowCount = alRows.Count
					For Each cRow As ArrayList In alRows
						If iCount <> cRow.Count Then iRowCount = 0
						iCount = Math.Max(iCount, cRow.Count)
					Next
					If m_iColumns = 0 OrElse m_iColumns > iCount Then m_iColumns = iCount
					m_iRows = iRowCount
				End If
			' In column mode, columns drop to 0 if any row length differs from the first. An
			' existing row count is kept when it is between 1 and the number of rows.
			Case McAlignMode.mcaiColumns
				alRows = GetBitmapsByRows(GetGraphObjBitmaps())
				If alRows.Count > 0 Then
					alRow = DirectCast(alRows(0), ArrayList)
					iCount = alRow.Count
					iRowCount = alRows.Count   'For columns it iRows is different!
					For Each cRow As ArrayList In alRows
						If iCount <> cRow.Count Then iCount = 0
					Next
					m_iColumns = iCount
					If m_iRows = 0 OrElse m_iRows > iRowCount Then m_iRows = iRowCount
				End If
			Case Else
				alRows = GetBitmapsByRows(GetGraphObjBitmaps())
				If alRows.Count > 0 Then
					alRow = DirectCast(alRows(0), ArrayList)
					iCount = alRow.Count
					iRowCount = alRows.Count
					' Once iCount is 0, every later row also differs, so an irregular grid leaves
					' both counts at 0. No rows leaves both unchanged.
					For Each cRow As ArrayList In alRows
						If iCount <> cRow.Count Then iCount = 0 : iRowCount = 0
					Next
					m_iColumns = iCount
					m_iRows = iRowCount
				End If
		End Select
	End Sub

	''' <summary>
	''' index refers to the tiles sorted by ComparerID, not overlay order. It must be within the
	''' tile count.
	''' </summary>
	Public Sub SelectBy(ByVal index As Integer, ByVal [selected] As Boolean)
		Dim cBitmaps As ArrayList = GetGraphObjBitmaps()
		cBitmaps.Sort(New ComparerID)

		Dim cBitmap As McGraphObj = DirectCast(cBitmaps(index), McGraphObj)
		Me.BeginInit()
		If [selected] Then
			' A selected tile is brought to the front of its overlay.
			CType(cBitmap.Overlay, IMcGraphOverlay2).MoveToFront(cBitmap)
		End If
		cBitmap.Selected = [selected]
		Me.EndInit()
		Me.Backup()
		RaiseEvent ImagesChanged(Me, False)
	End Sub

	Public Sub MoveBy(ByVal index As Integer, ByVal bounds As System.Drawing.Rectangle)
		Dim cBitmaps As ArrayList = GetGraphObjBitmaps()
		cBitmaps.Sort(New ComparerID)

		Dim cBitmap As McGraphObj = DirectCast(cBitmaps(index), McGraphObj)
		Me.BeginInit()
		' Both handles are set from bounds, so the tile is moved and resized to that rectangle.
		cBitmap.SetHandle(1, bounds.Left, bounds.Top)
		cBitmap.SetHandle(5, bounds.Right, bounds.Bottom)
		Me.EndInit()
		Me.Backup()
		RaiseEvent ImagesChanged(Me, False)
	End Sub

	Public Function IsFrameObject([go] As McGraphObj, Optional ByVal includeBeingDestroyed As Boolean = False) As Boolean
		If ([go] IsNot Nothing AndAlso CType([go], IMcGraphObj2).Overlay IsNot Nothing AndAlso TypeOf CType([go], IMcGraphObj2).UserData Is McUserData) Then
			' A frame must be on an overlay and carry McUserData. Tiles being destroyed count only
			' when includeBeingDestroyed is set.
			If (includeBeingDestroyed OrElse CType([go], IMcGraphObj2).Style(mcGraphObjStyle.mcGraphObjStyleBeingDestroyed) = mcGraphObjStyle.mcGraphObjStyleNone) Then Return True
		End If
		Return False
	End Function

End Class
