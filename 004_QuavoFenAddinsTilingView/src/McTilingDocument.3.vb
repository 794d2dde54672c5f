' Arranges the document's bitmap graph objects on the overlay in one of several layouts: a
' diagonal cascade, grids ordered by height, placement from stored XY coordinates, and
' column-first or row-first grids. Each layout gets the objects from GetGraphObjBitmaps and
' usually sorts them with a comparer first. It shows the wait cursor, moves the objects between
' BeginInit and EndInit, and calls MoveToFront on each object as it is placed, so the last one
' placed ends on top. The grid layouts take an object's size from the difference between its
' handle 5 and handle 1 coordinates. When a layout can be flipped, a first pass measures the
' unflipped extent and a second pass counts back from that far edge. All layouts share the spacing
' fields m_iBorder, m_iGapX and m_iGapY.
#Region " IMPORTS "
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display.Overlays
#End Region ' IMPORTS

Partial Public Class McTilingDocument
#Region " private data members" '''''''''''''''''''''''''''

#End Region ' private data members

#Region "aligns"

  ''' <summary>
  ''' Stacks the objects in id order along a diagonal, each 20 units right of and below the one
  ''' before, so the highest id is drawn on top.
  ''' </summary>
  Private Sub AlignCascade()
    Dim iOffset, ix As Integer
    Dim aGraphObjBitmaps As ArrayList

    ' The k-th object, counting from 0, lands at border + 20k on both axes; with a border of 5,
    ' the third object lands at (45, 45).
    ix = m_iBorder
    iOffset = 20
    aGraphObjBitmaps = GetGraphObjBitmaps()

    ' sort according to id
    aGraphObjBitmaps.Sort(New ComparerID)

    Cursor.Current = Cursors.WaitCursor
    Me.BeginInit()
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      Me.m_mcGraphOverlay.MoveToFront(mcGraphObj)
      mcGraphObj.SetPosition(ix, ix, False, False)
      ix = ix + iOffset
    Next
    Me.EndInit()
    Cursor.Current = Cursors.Default
  End Sub


  ''' <summary>
  ''' Fills rows left to right, shortest object first (ties broken by id), starting a new row after
  ''' every iObjColum objects.
  ''' </summary>
  Private Sub AlignHIncreasing()
    Dim iMaxHeight, iObjX, iObjY, iObjCount, iObjColum As Integer
    Dim ix, iy As Integer

    Dim fLeft, fTop, fRight, fBottom As Integer

    Dim aGraphObjBitmaps As ArrayList

    ' initialization
    ix = m_iBorder : iy = m_iBorder
    iMaxHeight = 0
    iObjCount = 0

    aGraphObjBitmaps = GetGraphObjBitmaps()
    ' Assigning the Double from Math.Sqrt to an Integer rounds it: 10 objects give 3.16, so 3 per
    ' row; 7 objects give 2.65, so 3 per row. With no objects the loop never runs.
    iObjColum = Math.Sqrt(aGraphObjBitmaps.Count)

    ' sort according to height and id
    aGraphObjBitmaps.Sort(New ComparerHeightID)

    Cursor.Current = Cursors.WaitCursor
    Me.BeginInit()
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      Me.m_mcGraphOverlay.MoveToFront(mcGraphObj)

      ' Handles 1 and 5 give the two corner points whose difference is the object's width and
      ' height.
      mcGraphObj.GetHandle(1, fLeft, fTop)
      mcGraphObj.GetHandle(5, fRight, fBottom)

      iObjX = fRight - fLeft
      iObjY = fBottom - fTop

      Call mcGraphObj.SetPosition(ix, iy, False, False)

      ' move to next position
      ix = ix + iObjX + m_iGapX
      ' The row height includes the vertical gap, so the next row starts at the tallest object's
      ' bottom plus m_iGapY.
      iMaxHeight = Math.Max(iMaxHeight, iObjY + m_iGapY)
      iObjCount = iObjCount + 1
      If iObjCount >= iObjColum Then
        iObjCount = 0
        ' next row
        ix = m_iBorder : iy = iy + iMaxHeight
        iMaxHeight = 0
      End If
    Next
    Me.EndInit()
    Cursor.Current = Cursors.Default
  End Sub


  ''' <summary>
  ''' Same row filling as AlignHIncreasing, but the tallest object comes first.
  ''' </summary>
  Private Sub AlignHDecreasing()
    Dim iMaxHeight, iObjX, iObjY, iObjCount, iObjColum As Integer
    Dim ix, iy As Integer

    Dim fLeft, fTop, fRight, fBottom As Integer

    Dim aGraphObjBitmaps As ArrayList

    ' initialization
    ix = m_iBorder : iy = m_iBorder
    iMaxHeight = 0
    iObjCount = 0

    aGraphObjBitmaps = GetGraphObjBitmaps()
    iObjColum = Math.Sqrt(aGraphObjBitmaps.Count)

    ' sort according to height and id
    aGraphObjBitmaps.Sort(New ComparerHeightID)
    ' Reversing the ascending height/id order puts the tallest object first and also reverses the
    ' order of equal-height ties.
    aGraphObjBitmaps.Reverse()

    Cursor.Current = Cursors.WaitCursor
    Me.BeginInit()
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      Me.m_mcGraphOverlay.MoveToFront(mcGraphObj)

      mcGraphObj.GetHandle(1, fLeft, fTop)
      mcGraphObj.GetHandle(5, fRight, fBottom)

      iObjX = fRight - fLeft
      iObjY = fBottom - fTop

      Call mcGraphObj.SetPosition(ix, iy, False, False)

      ' move to next position
      ix = ix + iObjX + m_iGapX
      iMaxHeight = Math.Max(iMaxHeight, iObjY + m_iGapY)
      iObjCount = iObjCount + 1
      If iObjCount >= iObjColum Then
        iObjCount = 0
        ' next row
        ix = m_iBorder : iy = iy + iMaxHeight
        iMaxHeight = 0
      End If
    Next
    Me.EndInit()
    Cursor.Current = Cursors.Default
  End Sub

  ''' <summary>
  ''' Places objects from their stored top-left locations if any object has a valid XY. Otherwise it
  ''' lays all of them out in a time-ordered grid that can be flipped.
  ''' </summary>
  Private Sub AlignXYZ()
    Dim aGraphObjBitmapHasXY, aGraphObjBitmapOrder As ArrayList

    aGraphObjBitmapHasXY = New ArrayList
    aGraphObjBitmapOrder = New ArrayList

    Cursor.Current = Cursors.WaitCursor

    Me.BeginInit()

    ' 1: sort objs according to HasXY
    For Each mcGraphObj As McGraphObj In GetGraphObjBitmaps()
      If CType(mcGraphObj.UserData, McUserData).XYValid Then
        aGraphObjBitmapHasXY.Add(mcGraphObj)
      Else
        aGraphObjBitmapOrder.Add(mcGraphObj)
      End If
    Next mcGraphObj

    ' 2: set location for objects with xy
    Dim i As Integer
    Dim pLeftTopCmp, pLeftTopMob As PointF

    ' Objects with valid XY take precedence. In that case the objects without XY are not moved or
    ' brought to front at all.
    If aGraphObjBitmapHasXY.Count > 0 Then
      Dim mcGraphObjCmp As McGraphObj
      Dim pTopLeft As PointF
      mcGraphObjCmp = aGraphObjBitmapHasXY(0)
      pLeftTopCmp = CType(mcGraphObjCmp.UserData, McUserData).LocationTL
      pLeftTopMob = CType(mcGraphObjCmp.UserData, McUserData).LocationTL
      ' Finds the smallest and largest top-left coordinates over all XY objects. pLeftTopMob
      ' becomes the minimum and pLeftTopCmp becomes the maximum.
      For i = 0 To aGraphObjBitmapHasXY.Count - 1
        mcGraphObjCmp = aGraphObjBitmapHasXY(i)
        pTopLeft = CType(mcGraphObjCmp.UserData, McUserData).LocationTL
        ' get top left
        pLeftTopMob.X = Math.Min(pLeftTopMob.X, pTopLeft.X)
        pLeftTopMob.Y = Math.Min(pLeftTopMob.Y, pTopLeft.Y)
        ' get bottom right
        pLeftTopCmp.X = Math.Max(pLeftTopCmp.X, pTopLeft.X)
        pLeftTopCmp.Y = Math.Max(pLeftTopCmp.Y, pTopLeft.Y)
      Next

      ' Shifts the points so the smallest coordinate lands on the border, or mirrors them against
      ' the largest when flipped. X values of 10, 40 and 70 become offsets 0, 30 and 60, or 60, 30
      ' and 0 under m_bFlipLR.
      For Each mcGraphObj As McGraphObj In aGraphObjBitmapHasXY
        ' set location
        pTopLeft = CType(mcGraphObj.UserData, McUserData).LocationTL
        ' from bottom right
        mcGraphObj.SetPosition(m_iBorder + _
            IIf(m_bFlipLR, pLeftTopCmp.X - pTopLeft.X, pTopLeft.X - pLeftTopMob.X), _
            m_iBorder + _
            IIf(m_bFlipTB, pLeftTopCmp.Y - pTopLeft.Y, pTopLeft.Y - pLeftTopMob.Y), _
            False, False)
      Next
    ElseIf aGraphObjBitmapOrder.Count > 0 Then
      ' order objects according to time
      aGraphObjBitmapOrder.Sort(New ComparerTimeID)


      ' format objects
      Dim iObjX, iObjY, iMaxHeight, iObjCount, iObjColum As Integer
      Dim ix, iy, fLeft, fTop, fRight, fBottom As Integer
      Dim iMaxSumX, iMaxSumY As Integer
      iObjCount = 0 : iMaxHeight = 0
      iMaxSumX = 0 : iMaxSumY = 0
      ix = m_iBorder : iy = m_iBorder

      ' This first pass only measures. It runs the normal, unflipped grid to find the farthest
      ' right and bottom edges.
      iObjColum = Math.Sqrt(aGraphObjBitmapOrder.Count)
      ' locations
      For Each mcGraphObj As McGraphObj In aGraphObjBitmapOrder
        mcGraphObj.GetHandle(1, fLeft, fTop)
        mcGraphObj.GetHandle(5, fRight, fBottom)

        iObjX = fRight - fLeft
        iObjY = fBottom - fTop

        iMaxSumX = Math.Max(iMaxSumX, ix + iObjX)
        iMaxSumY = Math.Max(iMaxSumY, iy + iObjY)

        ' move to next position
        ix = ix + iObjX + m_iGapX
        iMaxHeight = Math.Max(iMaxHeight, iObjY + m_iGapY)
        iObjCount = iObjCount + 1
        If iObjCount >= iObjColum Then
          iObjCount = 0
          ' next row
          ix = m_iBorder : iy = iy + iMaxHeight
          iMaxHeight = 0
        End If
      Next

      iObjCount = 0 : iMaxHeight = 0
      ' A flipped layout starts from the far extent measured above instead of from the border.
      ix = IIf(m_bFlipLR, iMaxSumX, m_iBorder) : iy = IIf(m_bFlipTB, iMaxSumY, m_iBorder)

      ''**** set positions of objects
      For Each mcGraphObj As McGraphObj In aGraphObjBitmapOrder
        ' move to front
        Me.m_mcGraphOverlay.MoveToFront(mcGraphObj)

        ' get
        mcGraphObj.GetHandle(1, fLeft, fTop)
        mcGraphObj.GetHandle(5, fRight, fBottom)

        ' Under a flip, the cursor marks the object's right or bottom edge, so the object is
        ' placed at the cursor minus its size and the cursor then moves left or up.
        iObjX = fRight - fLeft
        iObjY = fBottom - fTop

        ' positions
        mcGraphObj.SetPosition(IIf(m_bFlipLR, ix - iObjX, ix),
            IIf(m_bFlipTB, iy - iObjY, iy), False, False)

        ' move to next position
        ix = IIf(m_bFlipLR, ix - (iObjX + m_iGapX), ix + (iObjX + m_iGapX))
        ' Rows wrap after the same count as in the measuring pass, so the flipped grid mirrors the
        ' unflipped one exactly.
        iMaxHeight = Math.Max(iMaxHeight, iObjY + m_iGapY)
        iObjCount = iObjCount + 1
        If iObjCount >= iObjColum Then
          iObjCount = 0
          ' next row
          ix = IIf(m_bFlipLR, iMaxSumX, m_iBorder)
          iy = IIf(m_bFlipTB, iy - iMaxHeight, iy + iMaxHeight)
          iMaxHeight = 0
        End If
      Next
    End If

    ' Only the temporary partition lists are emptied; the objects themselves stay on the overlay.
    aGraphObjBitmapHasXY.Clear() : aGraphObjBitmapOrder.Clear()
    Me.EndInit()

    Cursor.Current = Cursors.Default
  End Sub

  Private Sub AlignColumn()
    Dim aGraphObjBitmaps As ArrayList
    ' Fills columns top to bottom in id order. Each column holds m_iRows objects when that field
    ' is positive, or otherwise the rounded square root of the count.
    aGraphObjBitmaps = GetGraphObjBitmaps()
    ' rows : square root of aGraphObjBitmaps.Count by default
    Dim iRows As Integer = IIf(m_iRows > 0, m_iRows, Math.Sqrt(aGraphObjBitmaps.Count))
    Dim bTBLR As Boolean


    ' order objects according to id
    aGraphObjBitmaps.Sort(New ComparerID)

    Cursor.Current = Cursors.WaitCursor

    Me.BeginInit()

    ' format objects
    Dim iObjX, iObjY, iMaxHeight, iObjCount As Integer
    Dim ix, iy, fLeft, fTop, fRight, fBottom As Integer

    iObjCount = 0 : iMaxHeight = 0

    Dim iMaxSumX, iMaxSumY As Integer
    iMaxSumX = 0 : iMaxSumY = 0
    ix = m_iBorder : iy = m_iBorder

    ' locations
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      mcGraphObj.GetHandle(1, fLeft, fTop)
      mcGraphObj.GetHandle(5, fRight, fBottom)

      iObjX = fRight - fLeft
      iObjY = fBottom - fTop

      iMaxSumX = Math.Max(iMaxSumX, ix + iObjX)
      iMaxSumY = Math.Max(iMaxSumY, iy + iObjY)

      ' move to next position
      iy += iObjY + m_iGapY
      ' Here iMaxHeight holds the widest object in the current column plus m_iGapX, which is the
      ' step to the next column.
      iMaxHeight = Math.Max(iMaxHeight, iObjX + m_iGapX)
      iObjCount = iObjCount + 1
      If iObjCount >= iRows Then
        iObjCount = 0
        ' next column
        iy = m_iBorder
        ix += iMaxHeight
        ' reset var
        iMaxHeight = 0
      End If
    Next

    iObjCount = 0 : iMaxHeight = 0
    ' bTBLR is true while a column fills downward, starting from m_iBorder. When false, the column
    ' fills upward from iMaxSumY.
    bTBLR = Not m_bFlipTB
    ix = IIf(m_bFlipLR, iMaxSumX, m_iBorder)
    iy = IIf(m_bFlipTB, iMaxSumY, m_iBorder)

    ''**** set positions of objects
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      ' move to front
      Me.m_mcGraphOverlay.MoveToFront(mcGraphObj)

      ' get
      mcGraphObj.GetHandle(1, fLeft, fTop)
      mcGraphObj.GetHandle(5, fRight, fBottom)

      iObjX = fRight - fLeft
      iObjY = fBottom - fTop

      ' positions
      mcGraphObj.SetPosition(IIf(m_bFlipLR, ix - iObjX, ix),
          IIf(bTBLR, iy, iy - iObjY), False, False)


      ' move to next position
      iy = IIf(bTBLR, iy + (iObjY + m_iGapY), iy - (iObjY + m_iGapY))
      iMaxHeight = Math.Max(iMaxHeight, iObjX + m_iGapX)
      iObjCount += 1
      ' With m_bZOrder, the fill direction alternates by column. With 5 objects and m_iRows = 2,
      ' the first column runs down, the second up, and the third down again.
      If iObjCount >= iRows Then
        iObjCount = 0
        ' next column
        If m_bZOrder Then bTBLR = Not bTBLR
        iy = IIf(bTBLR, m_iBorder, iMaxSumY)
        ' The next column steps right, or left when m_bFlipLR, by the widest width recorded for
        ' the finished column.
        ix = IIf(m_bFlipLR, ix - iMaxHeight, ix + iMaxHeight)
        ' reset var
        iMaxHeight = 0
      End If
    Next
    Me.EndInit()

    Cursor.Current = Cursors.Default
  End Sub

  ''' <summary>
  ''' Fills rows left to right in id order. Each row holds m_iColumns objects when that field is
  ''' positive, or otherwise the rounded square root of the count.
  ''' </summary>
  Private Sub AlignRow()
    Dim aGraphObjBitmaps As ArrayList
    aGraphObjBitmaps = GetGraphObjBitmaps()
    ' colums : square root of aGraphObjBitmaps.Count by default
    Dim iColumns As Integer = _
      IIf(m_iColumns > 0, m_iColumns, Math.Sqrt(aGraphObjBitmaps.Count))
    Dim bTBLR As Boolean

    ' order objects according to id
    aGraphObjBitmaps.Sort(New ComparerID)

    Cursor.Current = Cursors.WaitCursor

    Me.BeginInit()

    ' format objects
    Dim iObjX, iObjY, iMaxHeight, iObjCount As Integer
    Dim ix, iy, fLeft, fTop, fRight, fBottom As Integer

    iObjCount = 0 : iMaxHeight = 0

    Dim iMaxSumX, iMaxSumY As Integer
    iMaxSumX = 0 : iMaxSumY = 0
    ix = m_iBorder : iy = m_iBorder

    ' locations
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      mcGraphObj.GetHandle(1, fLeft, fTop)
      mcGraphObj.GetHandle(5, fRight, fBottom)

      iObjX = fRight - fLeft
      iObjY = fBottom - fTop

      iMaxSumX = Math.Max(iMaxSumX, ix + iObjX)
      iMaxSumY = Math.Max(iMaxSumY, iy + iObjY)

      ' move to next position
      ix += iObjX + m_iGapX
      iMaxHeight = Math.Max(iMaxHeight, iObjY + m_iGapY)
      iObjCount += 1
      ' Each row wraps after iColumns objects and drops by its tallest object plus the vertical
      ' gap.
      If iObjCount >= iColumns Then
        iObjCount = 0
        ' next row
        ix = m_iBorder
        iy += iMaxHeight
        ' reset var
        iMaxHeight = 0
      End If
    Next

    iObjCount = 0 : iMaxHeight = 0
    ' Here bTBLR means the row fills rightward from m_iBorder. When false, the row fills leftward
    ' from iMaxSumX.
    bTBLR = Not m_bFlipLR
    ix = IIf(m_bFlipLR, iMaxSumX, m_iBorder)
    iy = IIf(m_bFlipTB, iMaxSumY, m_iBorder)

    ''**** set positions of objects
    For Each mcGraphObj As McGraphObj In aGraphObjBitmaps
      ' move to front
      Me.m_mcGraphOverlay.MoveToFront(mcGraphObj)

      ' get
      mcGraphObj.GetHandle(1, fLeft, fTop)
      mcGraphObj.GetHandle(5, fRight, fBottom)

      iObjX = fRight - fLeft
      iObjY = fBottom - fTop

      ' positions
      mcGraphObj.SetPosition(IIf(bTBLR, ix, ix - iObjX),
          IIf(m_bFlipTB, iy - iObjY, iy), False, False)


      ' move to next position
      ix = IIf(bTBLR, ix + (iObjX + m_iGapX), ix - (iObjX + m_iGapX))
      iMaxHeight = Math.Max(iMaxHeight, iObjY + m_iGapY)
      iObjCount += 1
      ' With m_bZOrder, alternate rows reverse their horizontal direction. The rows step down, or
      ' up when m_bFlipTB, by the tallest height recorded for the finished row.
      If iObjCount >= iColumns Then
        iObjCount = 0
        ' next row
        If m_bZOrder Then bTBLR = Not bTBLR
        ix = IIf(bTBLR, m_iBorder, iMaxSumX)
        iy = IIf(m_bFlipTB, iy - iMaxHeight, iy + iMaxHeight)
        ' reset var
        iMaxHeight = 0
      End If
    Next
    Me.EndInit()

    Cursor.Current = Cursors.Default
  End Sub

#End Region
End Class
