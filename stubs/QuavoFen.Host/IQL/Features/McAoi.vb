' Stand-in for the engine's area of interest of an image: boxes that measurements are limited to.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McAoi
        Implements IMcRegions2

        Public ReadOnly Property Boxes As New List(Of Rectangle) Implements IMcRegions2.Boxes

        ''' <summary>The overlay that shows the area on the image's views.</summary>
        Public ReadOnly Property AutoDisplayOverlay As New QuavoFen.IQL.Display.Overlays.McGraphOverlay() Implements IMcRegions2.AutoDisplayOverlay

        Public Sub Reset() Implements IMcRegions2.Reset
            Boxes.Clear()
        End Sub

        ''' <summary>Sets box index from corner (x1, y1) to corner (x2, y2), both inside.</summary>
        Public Sub SetBox(ByVal index As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) Implements IMcRegions2.SetBox
            Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2) + 1, Math.Max(y1, y2) + 1)
            While Boxes.Count <= index
                Boxes.Add(Rectangle.Empty)
            End While
            Boxes(index) = r
        End Sub
    End Class
End Namespace
