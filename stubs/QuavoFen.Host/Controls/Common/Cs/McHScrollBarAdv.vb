' Stand-in for QuavoFen.Controls.Common.Cs.McHScrollBarAdv: a horizontal scroll bar with a
' selection of positions (FrameRange: -1 for all, or an array of LONGRANGE). Shift+click selects
' from the current position to the clicked one; Ctrl+click adds the clicked position.
Imports System.Windows.Forms
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.Controls.Common.Cs
    Public Class McHScrollBarAdv
        Inherits HScrollBar

        Public Event FrameRangeChanged As EventHandler

        Public Property Appearance As DevComponents.DotNetBar.eScrollBarAppearance
        Public Property ShowDecrIncrThumbs As Boolean = True
        ''' <summary>The selected positions, set without notice.</summary>
        Public Property FrameRange As Object = -1

        ''' <summary>Selects positions as the user does, and tells of it.</summary>
        Public Sub SelectFrames(ByVal ranges As LONGRANGE())
            FrameRange = ranges
            RaiseEvent FrameRangeChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim keys As Keys = Control.ModifierKeys
            If (keys And (Keys.Shift Or Keys.Control)) = 0 OrElse Width <= 0 Then
                MyBase.OnMouseDown(e)
                Return
            End If
            Dim pos As Integer = Minimum + CInt(Math.Round((Maximum - Minimum) * e.X / Math.Max(1, Width - 1)))
            Dim ranges As New List(Of LONGRANGE)
            If (keys And Keys.Control) <> 0 AndAlso TypeOf FrameRange Is LONGRANGE() Then ranges.AddRange(CType(FrameRange, LONGRANGE()))
            If (keys And Keys.Shift) <> 0 Then
                ranges.Add(New LONGRANGE With {.start = Math.Min(Value, pos), .end = Math.Max(Value, pos)})
            Else
                ranges.Add(New LONGRANGE With {.start = pos, .end = pos})
            End If
            SelectFrames(ranges.ToArray())
        End Sub

        ''' <summary>The mouse moved over a position of the bar (e.NewValue; e.OldValue 0, not a step arrow's -1 or 1): the toolbars show that frame's tooltip.</summary>
        Public Event MouseMoveOverIndex(ByVal sender As Object, ByVal e As ScrollEventArgs)

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Width <= 0 Then Return
            Dim pos As Integer = Minimum + CInt(Math.Round((Maximum - Minimum) * Math.Max(0, e.X) / Math.Max(1, Width - 1)))
            RaiseEvent MouseMoveOverIndex(Me, New ScrollEventArgs(ScrollEventType.ThumbTrack, 0, Math.Min(Maximum, pos)))
        End Sub
    End Class
End Namespace
