' Snaps a cursor position onto an image edge and schedules a delayed cursor snap. AutoLock filters
' the region image OrIm for edges, then finds either the strongest straight line through a Hough
' transform or the thinned edge pixel nearest the region centre. It shifts that result by rRect's
' top-left corner and reports the snapped point and edge line. SetSnapTimer arms a shared timer
' that fires once per arming. On its tick, TimerProc moves the cursor to gLastSnapCurPos if the
' cursor is still over gLastMouseWindow, and otherwise hides the active image's snap marker.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Filters.Hough

Partial Module modGlobals



    
    ''' <summary>
    ''' Returns True only when the end is reached. Every Exit Function leaves the False set below
    ''' and returns before OutPoint or EdgeLine is assigned.
    ''' </summary>
    Public Function AutoLock(ByVal method As McMMOptions.mcmmSnapMethods, ByVal ActIm As McImage, ByVal OrIm As McImage, ByRef rRect As LONGRECT, ByRef MousePoint As SINGLEPOINT, ByRef OutPoint As SINGLEPOINT, ByRef EdgeLine As Object) As Boolean
        Dim x As Object
        Dim Dig As mcImageCreateFlags = CType(12, mcImageCreateFlags)
        AutoLock = False
        Select Case method
            Case McMMOptions.mcmmSnapMethods.mcmmSnapCursorToStraightEdge
                Dim hf As McImage = OrIm.Edges.Canny(, , 5, False)
                Dim hd As McHoughData = hf.Hough.LineTransform(180, , , Dig)
                Dim hIm As McImage = hd.HoughImage
                ' Scales down Hough rows by their index before the maximum is read, so a peak in a
                ' higher-numbered row must be stronger to win.
                CorrectIntensityWedge(hIm)
                x = hIm.Histogram.AbsoluteRange(0)
                Dim Max As Double = x(1)

                Dim phases As Object = hIm.PointFeatures
                phases.Threshold.AutoFindPhase = CType(65536, mcFindPhase)
                phases.Threshold.IntensityRange = New Object() {Max * 0.99, Max * 1.01}
                phases.Threshold.Execute()

                If phases.Count = 0 Then
                    MsgBox("Could not find max")
                    Exit Function
                End If

                Dim obj As Object = Nothing

                ' The threshold keeps pixels within 1% of the maximum, and the first point of
                ' feature 0 is taken as the line.
                phases.GetFeaturePoints(0, obj)
                phases = Nothing

                EdgeLine = hd.GetHoughLineCoord(obj(0).X, obj(0).Y)

                ' The Hough line is in OrIm coordinates, and adding rRect's left and top moves it
                ' into the frame that rRect is given in.
                EdgeLine(0) = EdgeLine(0) + rRect.left
                EdgeLine(2) = EdgeLine(2) + rRect.left
                EdgeLine(1) = EdgeLine(1) + rRect.top
                EdgeLine(3) = EdgeLine(3) + rRect.top

                Dim p0 As SINGLEPOINT
                ' Replaces the cursor with its perpendicular projection onto the found line.
                GetPointOnLine(EdgeLine, MousePoint, p0)

                OutPoint = p0

            Case McMMOptions.mcmmSnapMethods.mcmmSnapCursorToAnyEdge

                Dim halfMaxVal As Double
                Dim hf As McImage = OrIm.Enhance.Gaussian(, 5)
                hf.Edges.Sobel()
                x = hf.Histogram.AbsoluteRange(0)
                halfMaxVal = x(1)

                ' A flat Sobel result, where the minimum equals the maximum, has no edge to snap
                ' to.
                If (x(0) = x(1)) Then Exit Function
                hf.RangeMin = x(0)
                hf.RangeMax = x(1)
                hf.Morpho.Threshold = 50

                ' Thinning reduces the thresholded edges to one-pixel lines, so the chosen pixel
                ' lies on an edge centre line.
                hf.Morpho.Thin()
                Dim p0 As SINGLEPOINT = GetClosestPointToTheCenter(hf)

                ' An x of -1 means no edge pixel survived.
                If p0.x >= 0 Then
                    p0.x = p0.x + rRect.left
                    p0.y = p0.y + rRect.top
                    ' A point snap is reported as a zero-length line with both endpoints at p0.
                    EdgeLine = New Object() {p0.x, p0.y, p0.x, p0.y}
                    OutPoint = p0
                Else : Exit Function
                End If

            Case Else
                Exit Function
        End Select


        AutoLock = True
    End Function

    Private Function GetClosestPointToTheCenter(ByRef Image As McImage) As SINGLEPOINT
        Dim dDist As Double
        Dim dDistX As Double
        Dim dY As Double
        Dim c As Double
        Dim arr As Object = Nothing
        Dim x As Object
        Dim j As Integer
        Dim m As Object

        Dim ClosestPoint As SINGLEPOINT
        Dim Center As SINGLEPOINT

        j = Image.Height()
        Center.x = ((Image.Width() - 1) / 2)
        Center.y = ((Image.Height() - 1) / 2)
        ' Starting c at Height + Width exceeds any in-image distance, so the first nonzero pixel
        ' is always accepted.
        c = Image.Height() + Image.Width()
        ClosestPoint.x = -1

        For m = CInt(0) To CInt(j - 1)
            Image.GetLine(arr, m)
            dY = Center.y - m

            For x = CInt(0) To CInt(Image.Width() - 1)
                If arr(x) > 0 Then
                    dDistX = Center.x - x
                    dDist = Math.Sqrt(dDistX * dDistX + dY * dY)
                    ' The strict < keeps the earliest pixel in row-major order on ties. In a 5x5
                    ' image with centre (2,2), pixels (2,0) and (0,2) are both at distance 2, and
                    ' (2,0) is kept.
                    If dDist < c Then
                        ClosestPoint.x = x
                        ClosestPoint.y = m
                        c = dDist
                    End If
                End If
            Next
        Next

        GetClosestPointToTheCenter = ClosestPoint
    End Function

    Public Sub GetPointOnLine(ByRef EdgeLine As Object, ByRef MousePoint As SINGLEPOINT, ByRef p As SINGLEPOINT)
        Dim m As Double
        Dim p2 As SINGLEPOINT
        Dim p1 As SINGLEPOINT

        ' EdgeLine may hold two SINGLEPOINTs or four numbers in the order x1, y1, x2, y2.
        If EdgeLine(0).GetType().Name = GetType(SINGLEPOINT).Name Then
            p1 = EdgeLine(0)
            p2 = EdgeLine(1)
        Else
            p1.x = EdgeLine(0)
            p1.y = EdgeLine(1)
            p2.x = EdgeLine(2)
            p2.y = EdgeLine(3)
        End If

        Dim cur As SINGLEPOINT = MousePoint
        ' A vertical line has no finite slope, so the cursor's y is kept on that x.
        If p1.x = p2.x Then
            p.x = p1.x
            p.y = cur.y
            Exit Sub
        End If
        m = (p2.y - p1.y) / (p2.x - p1.x)

        ' This is the foot of the perpendicular. For the line (0,0)-(2,2), m = 1 and the cursor
        ' (2,0) gives p.x = (0 + 0 + 2) / 2 = 1 and p.y = 1.
        p.x = (m * (cur.y - p1.y) + m * m * p1.x + cur.x) / (m * m + 1)
        p.y = p.x * m + p1.y - m * p1.x
    End Sub

    Public Sub CorrectIntensityWedge(ByRef Image As McImage)
        Dim tl As Double
        Dim factor As Double
        Dim x As Object
        Dim j As Integer
        Dim y As Object
        Dim arr As Object = Nothing
        factor = 1
        j = Image.Height()

        For y = CInt(0) To CInt(j - 1)
            Image.GetLine(arr, y)
            ' The weight falls linearly from 1 on row 0 to 0 on the last row. With a height of 5,
            ' row 2 is multiplied by 0.5.
            tl = 1 - ((y ^ factor) / ((j - 1) ^ factor))
            If tl < 0 Then tl = 0
            For x = CInt(0) To CInt(Image.Width() - 1)
                arr(x) = arr(x) * tl
            Next

            Image.PutLine(arr, y)
        Next
    End Sub
    
    Public sub SetSnapTimer(ByVal SnapTime As Integer, optional ByVal ResetOnly  As Boolean = False )

        ' Any pending tick is cancelled first, so ResetOnly = True just disarms the timer.
        if Not  m_hTimer Is Nothing Then
            m_hTimer.Stop
        end if
        
        if  ResetOnly = False Then             
            ' The timer and its handler are created once, so repeated calls never attach a second
            ' Tick handler.
            If m_hTimer Is Nothing Then
                m_hTimer = New System.Windows.Forms.Timer()
                m_hTimer.Interval = 100
                AddHandler m_hTimer.Tick,New EventHandler(AddressOf TimerProc)
            End If
                
            ' A Windows Forms Timer throws if Interval is below 1.
            m_hTimer.Interval = SnapTime            
            m_hTimer.Start
        End If         
    End Sub
    
    Public Sub TimerProc(sender As Object, e As EventArgs)
        Dim WinH As Integer,lPoint As LONGPOINT
        ' The timer stops on its own tick, so each SetSnapTimer call yields at most one snap.
        m_hTimer.Stop
        GetCursorPos(lPoint)               
        WinH = WindowFromPoint(lPoint.x,lPoint.y)
        If WinH = gLastMouseWindow	Then
            SNAPMouseToNewPosition()
        Else
            Try
                Dim SnapMarker As McGraphOverlay=g_ActiveImage.SnapMarkerOverlay()
                If Not SnapMarker Is Nothing Then SnapMarker.Visible = False  
            Catch ex As Exception            
            End Try            
        End If
        
    End Sub
    
    Private Sub SnapMouseToNewPosition()
        SetCursorPos(gLastSnapCurPos.x,gLastSnapCurPos.y)    
    End Sub

    Public Sub SetCurAutoAdjust(Optional ByVal bAdjust As Boolean = True)
        m_bAdjustNextObject = bAdjust
    End Sub
    
End Module
