' Finds a neighbouring bitmap tile for a selected tile and draws a green outline where the
' selected tile would sit beside it. GetNearBitmap picks the tile with the largest overlap with
' the selected bounds grown by the overlap margins. GetNearBitmap4Ways instead picks the closest
' pairing of one selected corner with the next-numbered corner of another tile, and reports which
' corners meet. SetSnapToEdgeRect uses those two corner indices to place the outline kept in
' m_mcGORAlignment, spaced by the gap settings and optionally stretched to the neighbour's edge.
' DelayedStitching and the timer Tick handler debounce the overlap search so it runs once, 300 ms
' after the last call.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Filters.LargeScale
Imports QuavoFen.IQL.Align

Partial Public Class McTilingDocument
    Implements ISupportInitialize, IMcDocument, IMcUndoable


    ''' <summary>
    ''' Places the shared outline so the selected tile's corner iSelectedRefPoint lands on the
    ''' neighbour's corner iNearRefPoint, then moves it away from the neighbour by m_iGapX or
    ''' m_iGapY, or removes the outline when no neighbour is given. The general form SelectedRect(k)
    ''' + NearRect(iNear) - SelectedRect(iSel) translates the selected tile by the offset between
    ''' the two reference corners; handle 1 gets the translated corner 0 and handle 5 the translated
    ''' corner 2.
    ''' </summary>
    Private Sub SetSnapToEdgeRect(mcSelectedBitmap As McGraphObj,
                                  iSelectedRefPoint As Integer,
                                  mcNearBitmap As McGraphObj,
                                  iNearRefPoint As Integer)
        ' Four corners filled by GetPoints; corners 0 and 2 are opposite, 0 to 1 runs along x and
        ' 0 to 3 along y, which is how the arithmetic below uses them.
        Dim SelectedRect(3) As LONGPOINT, NearRect(3) As LONGPOINT



        ' A Nothing neighbour takes the last Else branch, which removes the outline instead of
        ' moving it.
        If mcNearBitmap IsNot Nothing Then
            ' The outline is created once and then reused on later calls; it is only recreated
            ' after the removal branch has set the field back to Nothing.
            If m_mcGORAlignment Is Nothing Then
                m_mcGORAlignment = m_mcGraphOverlay.Add("McGraphObjRect", 0, True)
                ' Clearing both style bits stops the outline from being resized or selected as if
                ' it were a tile.
                m_mcGORAlignment.Style(-1) = m_mcGORAlignment.Style(-1) And Not mcGraphObjStyle.cGBS_RESIZABLE
                m_mcGORAlignment.Style(-1) = m_mcGORAlignment.Style(-1) And Not mcGraphObjStyle.cGBS_SELECTABLE
                m_mcGORAlignment.FillStyle = mcGraphObjFillStyle.cGBS_NO_FILL
                m_mcGORAlignment.BorderColor = RGB(0, 255, 0)
                m_mcGORAlignment.NotifyCreationComplete()
            End If
            ' UserData records which neighbour the outline currently belongs to; it is cleared
            ' again when the outline is removed.
            m_mcGORAlignment.UserData = mcNearBitmap

            Dim NearImgSize As LONGPOINT
            ' Width and height come from the image in the selected bitmap's McUserData, so
            ' UserData must hold a McUserData with a loaded Image; they are used only for the
            ' aspect-ratio sizes.
            With (CType(mcSelectedBitmap.UserData, McUserData)).Image
                NearImgSize.x = .Width
                NearImgSize.y = .Height
            End With

            mcSelectedBitmap.GetPoints(-1, SelectedRect)
            mcNearBitmap.GetPoints(-1, NearRect)

            ' Stretching happens only when both flags are set; otherwise every case is a pure
            ' translation of the selected tile's own size.
            If m_bAllowResize And m_bAutoResize Then

                ' Pairings that put the selected tile on the low-y side of the neighbour's edge
                ' from corner 0 to corner 1; in this branch the outline takes the neighbour's full
                ' width.
                If (iNearRefPoint = 0 And iSelectedRefPoint = 3) Or (iNearRefPoint = 1 And iSelectedRefPoint = 2) Then
                    If m_bAspectRatio Then
                        ' Height follows the image aspect. Example: neighbour width 200 and image
                        ' 400x300 give 200*300/400 = 150, so handle 1 sits 150 + m_iGapY above
                        ' corner 0 and handle 5 sits m_iGapY above corner 1.
                        m_mcGORAlignment.SetHandle(1, NearRect(0).x, NearRect(0).y - CDbl((NearRect(1).x - NearRect(0).x) * NearImgSize.y) / NearImgSize.x - m_iGapY, False, False)
                        m_mcGORAlignment.SetHandle(5, NearRect(1).x, NearRect(1).y - m_iGapY, False, False)
                    Else
                        ' The height stays the selected tile's own. With iNearRefPoint 0 and
                        ' iSelectedRefPoint 3, SelectedRect(0).y + NearRect(0).y -
                        ' SelectedRect(3).y is the neighbour's corner-0 y minus the selected
                        ' height.
                        m_mcGORAlignment.SetHandle(1, NearRect(0).x, SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                        m_mcGORAlignment.SetHandle(5, NearRect(1).x, NearRect(1).y - m_iGapY, False, False)
                    End If
                ElseIf (iNearRefPoint = 1 And iSelectedRefPoint = 0) Or (iNearRefPoint = 2 And iSelectedRefPoint = 3) Then
                    If m_bAspectRatio Then
                        m_mcGORAlignment.SetHandle(1, NearRect(1).x + m_iGapX, NearRect(1).y, False, False)
                        ' Width follows the image aspect: the neighbour height times image width
                        ' over image height, placed after corner 2 plus m_iGapX.
                        m_mcGORAlignment.SetHandle(5, NearRect(2).x + CDbl((NearRect(2).y - NearRect(1).y) * NearImgSize.x) / NearImgSize.y + m_iGapX,
                                                   NearRect(2).y, False, False)
                    Else
                        m_mcGORAlignment.SetHandle(1, NearRect(1).x + m_iGapX, NearRect(1).y, False, False)
                        ' The width stays the selected tile's own, carried over by the same
                        ' corner-offset translation as handle 1's height in the low-y case.
                        m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   NearRect(2).y, False, False)
                    End If

                ElseIf (iNearRefPoint = 2 And iSelectedRefPoint = 1) Or (iNearRefPoint = 3 And iSelectedRefPoint = 0) Then
                    If m_bAspectRatio Then

                        m_mcGORAlignment.SetHandle(1, NearRect(3).x, NearRect(3).y + m_iGapY, False, False)
                        ' Height follows the image aspect, measured down from corner 2 and shifted
                        ' by m_iGapY.
                        m_mcGORAlignment.SetHandle(5, NearRect(2).x, NearRect(2).y + CDbl((NearRect(2).x - NearRect(3).x) * NearImgSize.y) / NearImgSize.x + m_iGapY, False, False)
                    Else
                        m_mcGORAlignment.SetHandle(1, NearRect(3).x, NearRect(3).y + m_iGapY, False, False)
                        m_mcGORAlignment.SetHandle(5, NearRect(2).x, SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                    End If
                ElseIf (iNearRefPoint = 3 And iSelectedRefPoint = 2) Or (iNearRefPoint = 0 And iSelectedRefPoint = 1) Then

                    If m_bAspectRatio Then
                        ' Width follows the image aspect and extends left from corner 0, leaving
                        ' m_iGapX between the outline and the neighbour.
                        m_mcGORAlignment.SetHandle(1, NearRect(0).x - CDbl((NearRect(3).y - NearRect(0).y) * NearImgSize.x) / NearImgSize.y - m_iGapX, NearRect(0).y, False, False)
                        m_mcGORAlignment.SetHandle(5, NearRect(3).x - m_iGapX, NearRect(3).y, False, False)
                    Else
                        m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX, NearRect(0).y, False, False)
                        m_mcGORAlignment.SetHandle(5, NearRect(3).x - m_iGapX, NearRect(3).y, False, False)
                    End If
                ElseIf iNearRefPoint = 0 And iSelectedRefPoint = 2 Then

                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                ElseIf iNearRefPoint = 1 And iSelectedRefPoint = 3 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                ElseIf iNearRefPoint = 2 And iSelectedRefPoint = 0 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)

                ElseIf iNearRefPoint = 3 And iSelectedRefPoint = 1 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                Else
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                End If
            Else
                ' Without stretching only the gap sign differs per side. Example: selected corners
                ' 0=(10,10), 2=(110,90), 3=(10,90) and neighbour corner 0=(200,300) give the
                ' offset (190,210). Handle 1 becomes (200, 220-m_iGapY) and handle 5 becomes (300,
                ' 300-m_iGapY), so the outline's lower edge sits m_iGapY above the neighbour.
                If (iNearRefPoint = 0 And iSelectedRefPoint = 3) Or (iNearRefPoint = 1 And iSelectedRefPoint = 2) Then

                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                ElseIf (iNearRefPoint = 1 And iSelectedRefPoint = 0) Or (iNearRefPoint = 2 And iSelectedRefPoint = 3) Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                ElseIf (iNearRefPoint = 2 And iSelectedRefPoint = 1) Or (iNearRefPoint = 3 And iSelectedRefPoint = 0) Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                ElseIf (iNearRefPoint = 3 And iSelectedRefPoint = 2) Or (iNearRefPoint = 0 And iSelectedRefPoint = 1) Then

                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                ElseIf iNearRefPoint = 0 And iSelectedRefPoint = 2 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                ElseIf iNearRefPoint = 1 And iSelectedRefPoint = 3 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y - m_iGapY, False, False)
                ElseIf iNearRefPoint = 2 And iSelectedRefPoint = 0 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x + m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                ElseIf iNearRefPoint = 3 And iSelectedRefPoint = 1 Then
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x - m_iGapX,
                                                   SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y + m_iGapY, False, False)
                Else
                    m_mcGORAlignment.SetHandle(1, SelectedRect(0).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(0).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                    m_mcGORAlignment.SetHandle(5, SelectedRect(2).x + NearRect(iNearRefPoint).x - SelectedRect(iSelectedRefPoint).x, SelectedRect(2).y + NearRect(iNearRefPoint).y - SelectedRect(iSelectedRefPoint).y, False, False)
                End If
            End If
        Else
            ' Removes the outline from the overlay and drops the references. Setting the field to
            ' Nothing makes the next call with a neighbour build a fresh outline.
            If m_mcGORAlignment IsNot Nothing Then
                m_mcGORAlignment.Remove(False)
                m_mcGORAlignment.UserData = Nothing
                m_mcGORAlignment = Nothing
            End If
        End If

    End Sub

    '**************************************************************************************************
    '**************************************************************************************************
    Private Sub DelayedStitching(mcSelectedBitmap As McGraphObj)
        ' One timer is created on first use and kept for the life of the document.
        If m_StitchingTimer Is Nothing Then
            m_StitchingTimer = New Timer
        End If
        ' Any previous pattern-matching rectangle is cleared right away instead of waiting for the
        ' timer.
        RemovePatternMatchingRect()
        ' Tag carries the bitmap to the Tick handler. Stopping and restarting resets the 300 ms
        ' countdown, so repeated calls keep postponing the work and only the last bitmap passed in
        ' is used.
        m_StitchingTimer.Tag = mcSelectedBitmap
        m_StitchingTimer.Stop()
        m_StitchingTimer.Interval = 300
        m_StitchingTimer.Start()

    End Sub
    '**************************************************************************************************
    '**************************************************************************************************
    Private Sub m_StitchingTimer_Tick(sender As Object, e As EventArgs) Handles m_StitchingTimer.Tick
        ' Stopping first makes each Start fire exactly one Tick.
        m_StitchingTimer.Stop()
        Dim iSelRefPoint, iNearRefPoint As Integer
        Dim mcSelectedBitmap As McGraphObj
        mcSelectedBitmap = CType(m_StitchingTimer.Tag, McGraphObj)
        ' Clearing Tag releases the bitmap reference once it has been taken out.
        m_StitchingTimer.Tag = Nothing
        Dim mcNewBitmap As McGraphObj = Nothing
        ' GetNearBitmap always returns reference points 0 and 1, so those fixed values are what
        ' SetPatternMatchingRect receives. A Nothing result is passed on unchanged.
        mcNewBitmap = GetNearBitmap(mcSelectedBitmap, iSelRefPoint, iNearRefPoint)
        SetPatternMatchingRect(mcSelectedBitmap, iSelRefPoint, mcNewBitmap, iNearRefPoint)

    End Sub

    '**************************************************************************************************
    '**************************************************************************************************
    Private Function GetBitmapBounds(mBitmap As McGraphObj) As RectangleF
        Dim recImage(3) As LONGPOINT
        mBitmap.GetPoints(-1, recImage)
        ' Bounds come from corners 0 and 2 only; width and height are their differences, so they
        ' turn negative if corner 2 lies below corner 0 on either axis.
        Return New RectangleF(recImage(0).x, recImage(0).y, recImage(2).x - recImage(0).x, recImage(2).y - recImage(0).y)
    End Function
    ''' <summary>
    ''' Returns the other bitmap whose bounds overlap most with the selected bounds grown by
    ''' m_iOverlapX and m_iOverlapY. It returns Nothing for a Nothing selection or when no bitmap
    ''' touches the grown area.
    ''' </summary>
    Private Function GetNearBitmap(mcSelectedBitmap As McGraphObj, ByRef iSelectedRefPoint As Integer, ByRef iNearRefPoint As Integer) As McGraphObj

        Dim listBitmap As ArrayList, recSelBmp As RectangleF, dSum As Double = 0, recOL As RectangleF, dNewSum As Double
        Dim mcNewBitmap As McGraphObj = Nothing
        ' The reference points are set before any early return and never changed, so callers
        ' always get 0 and 1.
        iSelectedRefPoint = 0
        iNearRefPoint = 1
        If mcSelectedBitmap Is Nothing Then Return Nothing
        listBitmap = GetGraphObjBitmaps()
        ' Removing the selected bitmap keeps it from matching itself.
        listBitmap.Remove(mcSelectedBitmap)
        recSelBmp = GetBitmapBounds(mcSelectedBitmap)
        recOL = recSelBmp
        ' Inflate grows each side by the margins. Example: bounds (0,0,100,100) with margins 10
        ' and 10 become (-10,-10,120,120).
        recOL.Inflate(m_iOverlapX, m_iOverlapY)
        For Each BMP As McGraphObj In listBitmap
            Dim recBMP As RectangleF = GetBitmapBounds(BMP)
            ' Intersect turns recBMP into an empty rectangle when there is no overlap. Its area of
            ' 0 never beats the starting dSum of 0. Example: a tile at (105,20,100,100) against
            ' (-10,-10,120,120) leaves 5 x 90 = 450.
            recBMP.Intersect(recOL)
            dNewSum = recBMP.Width * recBMP.Height
            ' The strict comparison keeps the earliest bitmap in list order when two areas tie.
            If dNewSum > dSum Then
                mcNewBitmap = BMP
                dSum = dNewSum
            End If
        Next
        Return mcNewBitmap
    End Function

    '**************************************************************************************************
    '**************************************************************************************************
    Private Function GetNearBitmap4Ways(mcSelectedBitmap As McGraphObj, ByRef iSelectedRefPoint As Integer, ByRef iNearRefPoint As Integer) As McGraphObj

        ' Finds the bitmap with the closest of four corner pairings and reports which corners meet
        ' through the ByRef indices. It returns Nothing if no pairing is close enough or no other
        ' bitmap exists; in that case the indices keep the caller's values.
        Dim listBitmap As ArrayList, dMinDistance As Double, dDistance As Double
        Dim SelectedRect(3) As LONGPOINT, NearRect(3) As LONGPOINT
        Dim mcNewBitmap As McGraphObj = Nothing

        If mcSelectedBitmap Is Nothing Then Return Nothing

        listBitmap = GetGraphObjBitmaps()
        listBitmap.Remove(mcSelectedBitmap)

        mcSelectedBitmap.GetPoints(-1, SelectedRect)

        ' With an empty list, the function returns Nothing and never assigns the reference points.
        If listBitmap.Count > 0 Then
            mcNewBitmap = listBitmap(0)
            mcNewBitmap.GetPoints(-1, NearRect)

            ' The search is seeded with the first bitmap's 0-to-1 pairing. The loop tests that
            ' pairing again, but an equal distance never replaces it because the comparisons are
            ' strict.
            dMinDistance = (SelectedRect(0).x - NearRect(1).x) ^ 2 + (SelectedRect(0).y - NearRect(1).y) ^ 2
            iSelectedRefPoint = 0
            iNearRefPoint = 1
            ' Each test pairs a selected corner with the neighbour's next corner: 0 with 1, 1 with
            ' 2, 2 with 3 and 3 with 0. Distances stay squared, which does not change which one is
            ' smallest.
            For Each BMP As McGraphObj In listBitmap
                BMP.GetPoints(-1, NearRect)

                dDistance = (SelectedRect(0).x - NearRect(1).x) ^ 2 + (SelectedRect(0).y - NearRect(1).y) ^ 2
                If dMinDistance > dDistance Then
                    dMinDistance = dDistance
                    iSelectedRefPoint = 0
                    iNearRefPoint = 1
                    mcNewBitmap = BMP
                End If
                dDistance = (SelectedRect(1).x - NearRect(2).x) ^ 2 + (SelectedRect(1).y - NearRect(2).y) ^ 2
                If dMinDistance > dDistance Then
                    dMinDistance = dDistance
                    iSelectedRefPoint = 1
                    iNearRefPoint = 2
                    mcNewBitmap = BMP
                End If

                dDistance = (SelectedRect(2).x - NearRect(3).x) ^ 2 + (SelectedRect(2).y - NearRect(3).y) ^ 2
                If dMinDistance > dDistance Then
                    dMinDistance = dDistance
                    iSelectedRefPoint = 2
                    iNearRefPoint = 3
                    mcNewBitmap = BMP
                End If
                dDistance = (SelectedRect(3).x - NearRect(0).x) ^ 2 + (SelectedRect(3).y - NearRect(0).y) ^ 2
                If dMinDistance > dDistance Then
                    dMinDistance = dDistance
                    iSelectedRefPoint = 3
                    iNearRefPoint = 0
                    mcNewBitmap = BMP

                End If
            Next
            ' The closest squared distance must not exceed one twentieth of the selected tile's
            ' squared diagonal. Example: a 100x100 tile has a squared diagonal of 20000, giving a
            ' limit of 1000, so the corners must be within about 31.6 units.
            If dMinDistance > ((SelectedRect(0).x - SelectedRect(2).x) ^ 2 + (SelectedRect(0).y - SelectedRect(2).y) ^ 2) / 20 Then
                mcNewBitmap = Nothing
            End If
        End If
        Return mcNewBitmap

    End Function

    '**************************************************************************************************
    '**************************************************************************************************
End Class
