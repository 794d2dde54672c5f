' Shows where a selected tile bitmap and a neighbouring bitmap are compared, searches for their
' offset on a background thread, and stitches all selected bitmaps in one pass. The four-argument
' SetPatternMatchingRect draws the red compare areas through SetPatternMatchingArea and starts an
' McOffsetCalculator on its own thread, whose result returns through the Done event to
' McOffsetCalculator_Done. The six-argument overload then places a green rectangle at the found
' offset. The three overlay fields m_mcGORAlignment, m_mcPMAreaSelected and m_mcPMAreaNear are
' created on demand and cleared by the two Remove methods, and the green rectangle's UserData
' records which neighbour the current result belongs to. AutoStitching passes the frames to a
' McTiling operator, moves every bitmap to the returned offsets and then calls Backup.
#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Ribbon.Adjust
Imports System.Threading

Imports System.Runtime.InteropServices
#End Region

Partial Public Class McTilingDocument
    Implements IMcDocument, IMcUndoable, ISupportInitialize

#Region "Members"
#Region "Private members (8)"

#End Region
#Region "Private option members (8)"
#End Region
#Region "Public events (2)"
#End Region
#End Region 'Members

#Region "Private methods (3)"

    ''' <summary>
    ''' Takes the selected bitmap, its neighbour and the reference points where they meet, and a
    ''' Nothing neighbour tears everything down. A new search starts only when no green rectangle
    ''' exists and the calculator is missing or aims at another bitmap, or when the existing
    ''' rectangle belongs to another neighbour. If the rectangle already belongs to mcNearBitmap,
    ''' nothing is redrawn or recalculated.
    ''' </summary>
    Private Sub SetPatternMatchingRect(ByVal mcSelectedBitmap As McGraphObj, ByVal iSelectedRefPoint As Integer, ByVal mcNearBitmap As McGraphObj, ByVal iNearRefPoint As Integer)
        ' Filled by SetPatternMatchingArea: index 0 in the selected bitmap's own coordinates and
        ' index 1 in the near bitmap's. Only free stitching writes them, so in fixed mode the
        ' calculator receives two empty rectangles.
        Dim matchRect(1) As RectangleF
        If Not mcNearBitmap Is Nothing Then
            If m_mcGORAlignment Is Nothing Then
                ' In this branch the red areas are redrawn on every call, even when the running
                ' calculator already targets the same neighbour.
                SetPatternMatchingArea(mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint, matchRect, m_mcFreeStitching)

                If m_mcOffsetCalculator Is Nothing Then
                    m_mcOffsetCalculator = New McOffsetCalculator(McApplication.ThisApplication)
                    ' The handler is attached before the thread starts, so a Done raised by a
                    ' quick FindOffset still reaches McOffsetCalculator_Done.
                    AddHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                    m_mcOffsetCalculator.SetVaribles(m_mcCorrelationMethod, m_iOverlapX, m_iOverlapY, m_mcPreFilterType, mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint, matchRect)

                    ' The caller returns without waiting for FindOffset, and the result comes back
                    ' only through the Done event.
                    m_OffsetCalculatorThread = New Thread(AddressOf m_mcOffsetCalculator.FindOffset)
                    m_OffsetCalculatorThread.Start()
                Else
                    ' A calculator that already targets this neighbour keeps running untouched;
                    ' only a different neighbour restarts the search.
                    If Not m_mcOffsetCalculator.NearBitmap Is mcNearBitmap Then
                        ' Unhooking first means a Done raised by the old calculator, even during
                        ' the abort, no longer reaches McOffsetCalculator_Done.
                        RemoveHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                        If m_OffsetCalculatorThread.IsAlive = True Then
                            m_OffsetCalculatorThread.Abort()
                        End If
                        m_mcOffsetCalculator = Nothing
                        m_mcOffsetCalculator = New McOffsetCalculator(McApplication.ThisApplication)
                        AddHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                        m_mcOffsetCalculator.SetVaribles(m_mcCorrelationMethod, m_iOverlapX, m_iOverlapY, m_mcPreFilterType, mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint, matchRect)

                        m_OffsetCalculatorThread = New Thread(AddressOf m_mcOffsetCalculator.FindOffset)
                        m_OffsetCalculatorThread.Start()
                    End If
                End If
            ElseIf Not CType(m_mcGORAlignment, IMcGraphObjRect2).UserData Is mcNearBitmap Then
                ' This branch runs when a green rectangle exists for a different neighbour: the
                ' old calculator is detached and stopped, the stale rectangle is removed and a
                ' fresh search starts for mcNearBitmap.
                If Not m_mcOffsetCalculator Is Nothing Then
                    RemoveHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                    If m_OffsetCalculatorThread.IsAlive = True Then
                        m_OffsetCalculatorThread.Abort()
                    End If
                End If
                ' Removing the rectangle lets the six-argument overload build a new one, because
                ' it only creates one while m_mcGORAlignment is Nothing.
                RemovePatternMatchingRect()
                SetPatternMatchingArea(mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint, matchRect, m_mcFreeStitching)

                m_mcOffsetCalculator = New McOffsetCalculator(McApplication.ThisApplication)
                AddHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                m_mcOffsetCalculator.SetVaribles(m_mcCorrelationMethod, m_iOverlapX, m_iOverlapY, m_mcPreFilterType, mcSelectedBitmap, iSelectedRefPoint, mcNearBitmap, iNearRefPoint, matchRect)

                m_OffsetCalculatorThread = New Thread(AddressOf m_mcOffsetCalculator.FindOffset)
                m_OffsetCalculatorThread.Start()
            End If
        Else
            ' With no neighbour, any running search is stopped and the green rectangle and both
            ' red areas are cleared.
            If Not m_mcOffsetCalculator Is Nothing Then
                RemoveHandler m_mcOffsetCalculator.Done, AddressOf McOffsetCalculator_Done
                If m_OffsetCalculatorThread.IsAlive = True Then
                    m_OffsetCalculatorThread.Abort()
                End If
                m_mcOffsetCalculator = Nothing
            End If

            RemovePatternMatchingRect()
            RemovePatternMatchingArea()
        End If
    End Sub

    ''' <summary>
    ''' Draws the green alignment rectangle, the size of the selected image, at the neighbour's
    ''' point 0 shifted by the found offset. It does nothing while a rectangle already exists, so
    ''' RemovePatternMatchingRect must run before a new result can appear.
    ''' </summary>
    Private Sub SetPatternMatchingRect(ByVal mcSelectedBitmap As McGraphObj, ByVal iSelectedRefPoint As Integer, ByVal mcNearBitmap As McGraphObj, ByVal iNearRefPoint As Integer, ByVal iOffsetX As Integer, ByVal iOffsetY As Integer)
        Dim NearBitmapRect(3) As LONGPOINT
        Dim ImageSize As LONGPOINT

        Try

            If m_mcGORAlignment Is Nothing Then
                m_mcGORAlignment = CType(CType(m_mcGraphOverlay, IMcGraphOverlay2).Add("McGraphObjRect", , 1), McGraphObjRect)

                CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleLockRatio) = False
                CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleFixedSizeWhenZoomed) = False
                CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleFixedSizeWhileZooming) = False

                CType(m_mcGORAlignment, IMcGraphObjRect2).FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleTransparent
                CType(m_mcGORAlignment, IMcGraphObjRect2).BorderColor = RGB(0, 255, 0)
                ' The four-argument overload compares this UserData with the current neighbour to
                ' decide whether the shown result is stale.
                CType(m_mcGORAlignment, IMcGraphObjRect2).UserData = mcNearBitmap


                ' The rectangle takes the selected image's pixel size, not the neighbour's.
                With CType(CType(mcSelectedBitmap.UserData, McUserData).Image, McImage)
                    ImageSize.x = .Width
                    ImageSize.y = .Height
                End With

                mcNearBitmap.GetPoints(-1, NearBitmapRect)
                ' The sign of the offset depends on which reference points meet: the pairs near 0
                ' with selected 3, 1 with 2, 3 with 2, and 0 with 1 subtract it, and the other
                ' four pairs add it. Example: near point 0 at (100,200), offset (10,5), image
                ' 640x480, pair near 0 with selected 3 gives handles at (90,195) and (730,675).
                If (iNearRefPoint = 0 And iSelectedRefPoint = 3) Or (iNearRefPoint = 1 And iSelectedRefPoint = 2) Then
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(0).x - iOffsetX, NearBitmapRect(0).y - iOffsetY, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(0).x - iOffsetX + ImageSize.x, NearBitmapRect(0).y - iOffsetY + ImageSize.y, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleLockRatio) = True
                ElseIf (iNearRefPoint = 1 And iSelectedRefPoint = 0) Or (iNearRefPoint = 2 And iSelectedRefPoint = 3) Then
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(0).x + iOffsetX, NearBitmapRect(0).y + iOffsetY, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(0).x + iOffsetX + ImageSize.x, NearBitmapRect(0).y + iOffsetY + ImageSize.y, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleLockRatio) = True
                ElseIf (iNearRefPoint = 2 And iSelectedRefPoint = 1) Or (iNearRefPoint = 3 And iSelectedRefPoint = 0) Then
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(0).x + iOffsetX, NearBitmapRect(0).y + iOffsetY, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(0).x + iOffsetX + ImageSize.x, NearBitmapRect(0).y + iOffsetY + ImageSize.y, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleLockRatio) = True
                ElseIf (iNearRefPoint = 3 And iSelectedRefPoint = 2) Or (iNearRefPoint = 0 And iSelectedRefPoint = 1) Then
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(0).x - iOffsetX, NearBitmapRect(0).y - iOffsetY, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(0).x - iOffsetX + ImageSize.x, NearBitmapRect(0).y - iOffsetY + ImageSize.y, False, False)
                    CType(m_mcGORAlignment, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleLockRatio) = True
                End If

                ' For a pair outside the four cases the rectangle is still completed, but its
                ' handles are never set and its ratio stays unlocked.
                CType(m_mcGORAlignment, IMcGraphObjRect2).NotifyCreationComplete()
            End If
        Catch ex As Exception
            ' Any failure, such as UserData not holding an McUserData with an McImage, removes the
            ' partly built rectangle, and the exception is not rethrown.
            RemovePatternMatchingRect()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no rectangle exists.
    ''' </summary>
    Private Sub RemovePatternMatchingRect()
        If Not m_mcGORAlignment Is Nothing Then
            Dim graphObjRect As McGraphObjRect
            graphObjRect = m_mcGORAlignment
            ' The field is cleared before Remove, so it is already Nothing even if Remove throws,
            ' and the next call builds a new rectangle.
            m_mcGORAlignment = Nothing
            CType(graphObjRect, IMcGraphObjRect2).UserData = Nothing
            CType(graphObjRect, IMcGraphObjRect2).Remove(False)
        End If
    End Sub

    ''' <summary>
    ''' Shows two red, half-transparent overlays that mark where the selected and near bitmaps are
    ''' compared. In free stitching mode it also returns those areas through matchRect, each in its
    ''' own bitmap's local coordinates. The overlays are created once and reused, and later calls
    ''' only move their handles.
    ''' </summary>
    Private Sub SetPatternMatchingArea(ByVal mcSelectedBitmap As McGraphObj, ByVal iSelectedRefPoint As Integer, ByVal mcNearBitmap As McGraphObj, ByVal iNearRefPoint As Integer, ByRef matchRect() As RectangleF, ByVal bFreeStitching As Boolean)
        Dim iOverlapX As Integer
        Dim iOverlapY As Integer
        Dim SelectedBitmapRect(3), NearBitmapRect(3) As LONGPOINT
        Dim rectIntersection As RectangleF
        Dim rectNear As RectangleF
        Dim rectSelected As RectangleF
        Dim rectSelectedCopy As RectangleF
        Dim iMin(2) As Integer

        ' Min receives the configured overlap and half of each image's width. Int truncates, so a
        ' width of 401 contributes 200.
        iMin(0) = CInt(m_iOverlapX)
        iMin(1) = CInt(Int(CType(CType(mcSelectedBitmap.UserData, McUserData).Image, McImage).Width / 2))
        iMin(2) = CInt(Int(CType(CType(mcNearBitmap.UserData, McUserData).Image, McImage).Width / 2))
        iOverlapX = Min(iMin)

        ' ReDim clears the array before it is reused for the Y values.
        ReDim iMin(2)
        iMin(0) = CInt(m_iOverlapY)
        iMin(1) = CInt(Int(CType(CType(mcSelectedBitmap.UserData, McUserData).Image, McImage).Height / 2))
        iMin(2) = CInt(Int(CType(CType(mcNearBitmap.UserData, McUserData).Image, McImage).Height / 2))
        iOverlapY = Min(iMin)

        ' Opacity 50 is set only at creation. Once the free stitching branch lowers it to 25, it
        ' stays 25 until RemovePatternMatchingArea discards the overlay.
        If m_mcPMAreaSelected Is Nothing Then
            m_mcPMAreaSelected = CType(CType(m_mcGraphOverlay, IMcGraphOverlay2).Add("McGraphObjRect", , 1), McGraphObjRect)
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).Opacity = 50
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).FillColor = RGB(255, 0, 0)
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).BorderColor = RGB(255, 0, 0)
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleSolidColor
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleFixedSizeWhenZoomed) = False
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleFixedSizeWhileZooming) = False

            CType(m_mcPMAreaSelected, IMcGraphObjRect2).NotifyCreationComplete()
        End If

        If m_mcPMAreaNear Is Nothing Then
            m_mcPMAreaNear = CType(CType(m_mcGraphOverlay, IMcGraphOverlay2).Add("McGraphObjRect", , 1), McGraphObjRect)
            CType(m_mcPMAreaNear, IMcGraphObjRect2).Opacity = 50
            CType(m_mcPMAreaNear, IMcGraphObjRect2).FillColor = RGB(255, 0, 0)
            CType(m_mcPMAreaNear, IMcGraphObjRect2).BorderColor = RGB(255, 0, 0)
            CType(m_mcPMAreaNear, IMcGraphObjRect2).FillStyle = mcGraphObjFillStyle.mcGraphObjFillStyleSolidColor
            CType(m_mcPMAreaNear, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleFixedSizeWhenZoomed) = False
            CType(m_mcPMAreaNear, IMcGraphObjRect2).Style(mcGraphObjStyle.mcGraphObjStyleFixedSizeWhileZooming) = False

            CType(m_mcPMAreaNear, IMcGraphObjRect2).NotifyCreationComplete()
        End If

        ' These are the four corner points of each bitmap; the fixed-mode cases below index them 0
        ' to 3.
        mcSelectedBitmap.GetPoints(-1, SelectedBitmapRect)
        mcNearBitmap.GetPoints(-1, NearBitmapRect)

        ' Free stitching works from bounding boxes instead of reference points, so
        ' iSelectedRefPoint and iNearRefPoint are not used here.
        If bFreeStitching Then
            Dim fOffsetX, fOffsetY As Single

            CType(m_mcPMAreaSelected, IMcGraphObjRect2).Opacity = 25
            CType(m_mcPMAreaNear, IMcGraphObjRect2).Opacity = 25

            rectSelected = GetBitmapBounds(mcSelectedBitmap)
            rectNear = GetBitmapBounds(mcNearBitmap)

            fOffsetX = 0.0
            fOffsetY = 0.0

            ' Bitmaps that do not touch start with offsets equal to the configured overlap, and
            ' any deficit found below is added on top.
            If (Not rectSelected.IntersectsWith(rectNear)) Then
                fOffsetX = fOffsetX + m_iOverlapX
                fOffsetY = fOffsetY + m_iOverlapY
                rectSelectedCopy = rectNear
                rectSelectedCopy.Inflate(fOffsetX, fOffsetY)
            End If

            ' RectangleF.Intersect leaves an empty rectangle when there is no overlap. Width and
            ' height then read 0, so bitmaps that do not touch end up with twice the configured
            ' overlap.
            rectIntersection = rectSelected
            rectIntersection.Intersect(rectNear)

            ' Example: selected (0,0,100,100), near (90,0,100,100) and overlap 20 both ways give
            ' the intersection (90,0,10,100), so fOffsetX becomes 10 and fOffsetY stays 0.
            If (rectIntersection.Width() < m_iOverlapX) Then
                fOffsetX = fOffsetX + m_iOverlapX - rectIntersection.Width()
            End If
            If (rectIntersection.Height() < m_iOverlapY) Then
                fOffsetY = fOffsetY + m_iOverlapY - rectIntersection.Height()
            End If
            ' The near bounds grow by the offsets on every side, to (80,0,120,100) in the example.
            ' Cutting that with the selected bitmap gives the selected search area (80,0,20,100).
            rectSelectedCopy = rectNear
            rectSelectedCopy.Inflate(fOffsetX, fOffsetY)
            rectIntersection = rectSelected
            rectIntersection.Intersect(rectSelectedCopy)

            CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(1, rectIntersection.Left(), rectIntersection.Top(), False, False)
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(5, rectIntersection.Right(), rectIntersection.Bottom(), False, False)

            ' matchRect(0) is stored relative to the selected bitmap's top-left corner, so it
            ' stays (80,0,20,100) in the example, where the selected bitmap sits at the origin.
            rectIntersection.Offset(-rectSelected.Left(), -rectSelected.Top())
            matchRect(0) = rectIntersection

            ' The near area uses a wider margin of offset plus overlap. In the example the
            ' selected bounds inflated by (30,20) become (-30,-20,160,140), which cuts the near
            ' bitmap to (90,0,40,100), stored as (0,0,40,100).
            rectSelectedCopy = rectSelected
            rectSelectedCopy.Inflate(fOffsetX + m_iOverlapX, fOffsetY + m_iOverlapY)
            rectIntersection = rectNear
            rectIntersection.Intersect(rectSelectedCopy)

            CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(1, rectIntersection.Left(), rectIntersection.Top(), False, False)
            CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(5, rectIntersection.Right(), rectIntersection.Bottom(), False, False)

            rectIntersection.Offset(-rectNear.Left(), -rectNear.Top())
            matchRect(1) = rectIntersection
        Else
            ' In fixed mode each pair of meeting reference points picks a strip along the shared
            ' edge: iOverlapY deep in the first and third cases and iOverlapX wide in the second
            ' and fourth. matchRect is not written here.
            If (iNearRefPoint = 0 And iSelectedRefPoint = 3) Or (iNearRefPoint = 1 And iSelectedRefPoint = 2) Then
                ' The selected strip runs from point 3 to point 2 pulled back by iOverlapY, and
                ' the near strip from point 0 to point 1 pushed out by iOverlapY.
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(1, SelectedBitmapRect(3).x, SelectedBitmapRect(3).y, False, False)
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(5, SelectedBitmapRect(2).x, SelectedBitmapRect(2).y - iOverlapY, False, False)

                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(0).x, NearBitmapRect(0).y, False, False)
                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(1).x, NearBitmapRect(1).y + iOverlapY, False, False)
            ElseIf (iNearRefPoint = 1 And iSelectedRefPoint = 0) Or (iNearRefPoint = 2 And iSelectedRefPoint = 3) Then
                ' The selected strip starts iOverlapX inside point 0 and ends at point 3, and the
                ' near strip runs from point 1 to iOverlapX short of point 2.
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(1, SelectedBitmapRect(0).x + iOverlapX, SelectedBitmapRect(0).y, False, False)
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(5, SelectedBitmapRect(3).x, SelectedBitmapRect(3).y, False, False)

                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(1).x, NearBitmapRect(1).y, False, False)
                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(2).x - iOverlapX, NearBitmapRect(2).y, False, False)
            ElseIf (iNearRefPoint = 2 And iSelectedRefPoint = 1) Or (iNearRefPoint = 3 And iSelectedRefPoint = 0) Then
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(1, SelectedBitmapRect(0).x, SelectedBitmapRect(0).y, False, False)
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(5, SelectedBitmapRect(1).x, SelectedBitmapRect(1).y + iOverlapY, False, False)

                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(3).x, NearBitmapRect(3).y, False, False)
                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(2).x, NearBitmapRect(2).y - iOverlapY, False, False)
            ElseIf (iNearRefPoint = 3 And iSelectedRefPoint = 2) Or (iNearRefPoint = 0 And iSelectedRefPoint = 1) Then
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(1, SelectedBitmapRect(1).x - iOverlapX, SelectedBitmapRect(1).y, False, False)
                CType(m_mcPMAreaSelected, IMcGraphObjRect2).SetHandle(5, SelectedBitmapRect(2).x, SelectedBitmapRect(2).y, False, False)

                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(1, NearBitmapRect(0).x, NearBitmapRect(0).y, False, False)
                CType(m_mcPMAreaNear, IMcGraphObjRect2).SetHandle(5, NearBitmapRect(3).x + iOverlapX, NearBitmapRect(3).y, False, False)
            Else
                ' Any other combination of reference points clears both overlays rather than
                ' leaving them at old positions.
                RemovePatternMatchingArea()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each overlay is removed and its field cleared, so SetPatternMatchingArea recreates it at 50
    ''' percent opacity next time. Fields that are already Nothing are skipped.
    ''' </summary>
    Private Sub RemovePatternMatchingArea()
        If Not m_mcPMAreaSelected Is Nothing Then
            CType(m_mcPMAreaSelected, IMcGraphObjRect2).Remove(False)
            m_mcPMAreaSelected = Nothing
        End If

        If Not m_mcPMAreaNear Is Nothing Then
            CType(m_mcPMAreaNear, IMcGraphObjRect2).Remove(False)
            m_mcPMAreaNear = Nothing
        End If
    End Sub
#End Region 'Private methods

    ''' <summary>
    ''' Stitches every selected bitmap at once: their frames go row by row to a McTiling operator,
    ''' each bitmap moves to its computed offset, and Backup follows. Any exception from tiling or
    ''' repositioning is swallowed.
    ''' </summary>
    Public Sub AutoStitching()
        Dim mcSelBitmaps As ArrayList = GetGraphObjBitmaps()
        Dim mcSelRows As ArrayList
        Dim mcSource() As McFrame
        Dim offsets() As LONGPOINT
        Dim mcTiling As McTiling

        Dim size = GetMinSize(mcSelBitmaps)  ' retrieves the minimum image size of all selected bitmaps 

        mcSelRows = GetBitmapsByRows(mcSelBitmaps)  ' retrieves the selected bitmaps in a list of rows and columns 

        ' create a tiling operator with al default tiling parameters
        mcTiling = CType(McApplication.ThisApplication.CreateOperator("McTiling", , ""), McTiling)


        ' create the mcSource structures
        ReDim mcSource(mcSelBitmaps.Count - 1)
        ' Both arrays hold one entry per selected bitmap; with nothing selected, ReDim to -1 gives
        ' empty arrays.
        ReDim offsets(mcSelBitmaps.Count - 1)
        ' The flag is set before OptionsChanged is raised, so its handlers see the calculation in
        ' progress.
        m_bCalculating = True
        RaiseEvent OptionsChanged(Me)
        Dim i As Integer = 0

        ' Frames are collected row by row, in list order within each row. The position loop below
        ' walks the same order, so offsets(i) lines up with mcSource(i).
        For Each mcSelRow As ArrayList In mcSelRows
            For Each mcBitmap As McGraphObj In mcSelRow

                mcSource(i) = CType(mcBitmap.UserData, McUserData).Frame

                i = i + 1
            Next
        Next

        ' call the tiling algorithm 
        Try
            ' set tiling parameters

            mcTiling.SetTilingLayout(mcSelRows.Item(0).count, mcSelRows.Count, mcTilingOrder.mcTilingFixed)

            ' The layout set above uses the first row's length as the column count and the number
            ' of rows as the row count. An empty row list makes Item(0) throw inside this Try.
            mcTiling.SetSourceForTiling(mcSource)   ' put the selected frames as the source for tiling 
            mcTiling.TilingMethodFFT.CorrelationMethod = m_mcCorrelationMethod
            ' Example: m_iOverlapX 300 with a smallest width of 512 sends 256.
            mcTiling.TilingMethodFFT.OverlapX = CSng(Math.Min(m_iOverlapX, (size.Width / 2))) ' max. overlap is 50% of the bitmap width/height
            mcTiling.TilingMethodFFT.OverlapY = CSng(Math.Min(m_iOverlapY, (size.Height / 2)))
            mcTiling.TilingMethodFFT.Prefilter = m_mcPreFilterType
            mcTiling.DoGlobalOptimization = m_bUniformOverlaps
            mcTiling.SearchRadiusPercent = m_SearchRadiusPercent
            mcTiling.ThresholdLimit = m_MatchingThreshold
            ' OptimizationCoverage is read from the Tiling/Matching settings, with 0.25 passed as
            ' the default.
            mcTiling.OptimizationCoverage = CDbl(CType(McApplication.ThisApplication.Settings("Tiling", "Matching"), QuavoFen.IQL.Application.Interop.IMcSettings).Get("OptimizationCoverage", 0.25))
            mcTiling.CalculateTiling()    ' call the tiling algorthim
            offsets = CType(mcTiling.GetTilingOffsets(), LONGPOINT()) ' get the optimal tiling offsets

            ' update the shift values of the McSources and update the tiling ranks 

            UpdateShiftsAndRanks(mcTiling, mcSelRows)

            ' display the new positions of the selected bitmaps 

            i = 0

            ' BeginInit and EndInit bracket all the position changes.
            BeginInit()
            For Each mcSelRow As ArrayList In mcSelRows
                For Each mcBitmap As McGraphObj In mcSelRow
                    ' The offsets are shifted by m_iBorder: a border of 10 and an offset of
                    ' (512,0) put the bitmap at (522,10).
                    mcBitmap.SetPosition(m_iBorder + offsets(i).x, m_iBorder + offsets(i).y, False, False)

                    i = i + 1
                Next
            Next
            EndInit()

            ' Backup is reached only if tiling and repositioning both succeeded.
            Backup()
        Catch ex As Exception
        End Try

        ' This runs whether or not the Try failed, so ImagesChanged is raised with True even when
        ' no bitmap moved.
        m_bCalculating = False
        RaiseEvent ImagesChanged(Me, True)
    End Sub

End Class
