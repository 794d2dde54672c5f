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

        ''' <summary>Takes the boxes of another area (or the bounding boxes of regions).</summary>
        Public Sub CopyFrom(ByVal source As Object) Implements IMcRegions2.CopyFrom
            Dim src As IMcRegions2 = TryCast(source, IMcRegions2)
            Boxes.Clear()
            If src IsNot Nothing Then Boxes.AddRange(src.Boxes)
        End Sub

        ''' <summary>A mask image of the boxes (white inside), as large as the boxes reach.</summary>
        Public Function CreateFeatureMask(Optional ByVal flags As Object = Nothing, Optional ByVal selector As Object = Nothing) As Object Implements IMcRegions2.CreateFeatureMask
            Dim w As Integer = Math.Max(1, If(Boxes.Count = 0, 1, Boxes.Max(Function(b) b.Right)))
            Dim h As Integer = Math.Max(1, If(Boxes.Count = 0, 1, Boxes.Max(Function(b) b.Bottom)))
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Black)
                For Each b As Rectangle In Boxes
                    g.FillRectangle(Brushes.White, b)
                Next
            End Using
            Return New McBitMask("Mask", bmp)
        End Function
    End Class
End Namespace
