' Stand-in for the engine's area of interest of an image: boxes that measurements are limited to.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McAoi
        Inherits McRegions
        Implements IMcRegions2

        Public ReadOnly Property Boxes As New List(Of Rectangle) Implements IMcRegions2.Boxes

        ''' <summary>The overlay that shows the area on the image's views.</summary>
        Public Shadows ReadOnly Property AutoDisplayOverlay As New QuavoFen.IQL.Display.Overlays.McGraphOverlay() Implements IMcRegions2.AutoDisplayOverlay

        Public Overrides Sub Reset() Implements IMcRegions2.Reset
            MyBase.Reset()
            Boxes.Clear()
        End Sub

        ''' <summary>Sets box index from corner (x1, y1) to corner (x2, y2), both inside.</summary>
        Public Overloads Sub SetBox(ByVal index As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) Implements IMcRegions2.SetBox
            Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2) + 1, Math.Max(y1, y2) + 1)
            While Boxes.Count <= index
                Boxes.Add(Rectangle.Empty)
            End While
            Boxes(index) = r
        End Sub

        ''' <summary>The bounds of the boxes (left, top, right, bottom, inclusive); all 0 when there is none.</summary>
        Public Overrides Sub GetBounds(ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer)
            Dim shown As List(Of Rectangle) = Boxes.Where(Function(b) Not b.IsEmpty).ToList()
            If shown.Count = 0 Then
                MyBase.GetBounds(left, top, right, bottom)
                Return
            End If
            left = shown.Min(Function(b) b.Left) : top = shown.Min(Function(b) b.Top)
            right = shown.Max(Function(b) b.Right) - 1 : bottom = shown.Max(Function(b) b.Bottom) - 1
        End Sub
    End Class
End Namespace
