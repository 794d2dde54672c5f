' Connected objects of a binary mask and their outlines, for the stand-in threshold.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Friend Module Segmentation
        ''' <summary>
        ''' The outer outline of each connected object of the mask (4- or 8-connected), as the
        ''' polygon of pixel corners around it, objects in the order of their first pixel.
        ''' </summary>
        Public Function Outlines(ByVal mask As Boolean(,), ByVal eightConnected As Boolean) As List(Of List(Of PointF))
            Dim w As Integer = mask.GetLength(0), h As Integer = mask.GetLength(1)
            Dim label(w - 1, h - 1) As Integer
            Dim result As New List(Of List(Of PointF))
            Dim n As Integer = 0
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    If mask(x, y) AndAlso label(x, y) = 0 Then
                        n += 1
                        Fill(mask, label, x, y, n, eightConnected)
                        result.Add(Trace(label, n, x, y))
                    End If
                Next
            Next
            Return result
        End Function

        Private Sub Fill(ByVal mask As Boolean(,), ByVal label As Integer(,), ByVal x0 As Integer, ByVal y0 As Integer, ByVal n As Integer, ByVal eight As Boolean)
            Dim w As Integer = mask.GetLength(0), h As Integer = mask.GetLength(1)
            Dim stack As New Stack(Of Point)
            stack.Push(New Point(x0, y0))
            label(x0, y0) = n
            While stack.Count > 0
                Dim p As Point = stack.Pop()
                For dy As Integer = -1 To 1
                    For dx As Integer = -1 To 1
                        If (dx = 0 AndAlso dy = 0) OrElse (Not eight AndAlso dx <> 0 AndAlso dy <> 0) Then Continue For
                        Dim x As Integer = p.X + dx, y As Integer = p.Y + dy
                        If x >= 0 AndAlso y >= 0 AndAlso x < w AndAlso y < h AndAlso mask(x, y) AndAlso label(x, y) = 0 Then
                            label(x, y) = n
                            stack.Push(New Point(x, y))
                        End If
                    Next
                Next
            End While
        End Sub

        ''' <summary>
        ''' Walks the pixel-edge border of object n clockwise from the top-left corner of its first
        ''' pixel, keeping the corners where the direction turns.
        ''' </summary>
        Private Function Trace(ByVal label As Integer(,), ByVal n As Integer, ByVal x0 As Integer, ByVal y0 As Integer) As List(Of PointF)
            Dim w As Integer = label.GetLength(0), h As Integer = label.GetLength(1)
            Dim inside As Func(Of Integer, Integer, Boolean) = Function(x, y) x >= 0 AndAlso y >= 0 AndAlso x < w AndAlso y < h AndAlso label(x, y) = n
            ' Directions: 0 right, 1 down, 2 left, 3 up; the object is kept on the right-hand side.
            Dim dxs As Integer() = {1, 0, -1, 0}, dys As Integer() = {0, 1, 0, -1}
            Dim pts As New List(Of PointF)
            Dim cx As Integer = x0, cy As Integer = y0, d As Integer = 0
            Dim guard As Integer = 4 * (w + 1) * (h + 1)
            Do
                ' Pixels ahead-left and ahead-right of the corner in direction d.
                Dim turnedLeft As Boolean = False
                For Each nd As Integer In New Integer() {(d + 3) Mod 4, d, (d + 1) Mod 4, (d + 2) Mod 4}
                    If EdgeHasObjectOnRight(inside, cx, cy, nd) Then
                        If nd <> d OrElse pts.Count = 0 Then pts.Add(New PointF(cx, cy))
                        d = nd
                        turnedLeft = True
                        Exit For
                    End If
                Next
                If Not turnedLeft Then Exit Do
                cx += dxs(d)
                cy += dys(d)
                guard -= 1
            Loop Until (cx = x0 AndAlso cy = y0) OrElse guard <= 0
            Return pts
        End Function

        ''' <summary>True when the unit edge from corner (x, y) in direction d has the object on its right and background on its left.</summary>
        Private Function EdgeHasObjectOnRight(ByVal inside As Func(Of Integer, Integer, Boolean), ByVal x As Integer, ByVal y As Integer, ByVal d As Integer) As Boolean
            Select Case d
                Case 0 : Return inside(x, y) AndAlso Not inside(x, y - 1)
                Case 1 : Return inside(x - 1, y) AndAlso Not inside(x, y)
                Case 2 : Return inside(x - 1, y - 1) AndAlso Not inside(x - 1, y)
                Case Else : Return inside(x, y - 1) AndAlso Not inside(x - 1, y - 1)
            End Select
        End Function
    End Module
End Namespace
