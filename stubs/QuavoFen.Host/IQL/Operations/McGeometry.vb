' Stand-in for the engine's geometry operator on an image: blending another image's pixels into it.
Imports System.Drawing

Namespace QuavoFen.IQL.Operations
    Public Class McGeometry
        ''' <summary>The image drawn into.</summary>
        Public Property Image As QuavoFen.IQL.Engine.McImage

        ''' <summary>
        ''' Draws the source's pixels (with the Aoi flag only those inside its area of interest's first
        ''' region, taken from that region's bounding box) into the rectangle of this image, at an opacity in percent.
        ''' </summary>
        Public Sub Blend(ByVal source As QuavoFen.IQL.Engine.McImage, ByVal flags As QuavoFen.IQL.Display.Overlays.mcBlendControlFlags, ByVal opacity As Double, ByVal destRect As QuavoFen.IQL.ObjectManager.LONGRECT)
            Dim srcBmp As Bitmap = source.Bitmaps(source.ActiveFrameIndex)
            Dim srcRect As New RectangleF(0, 0, srcBmp.Width, srcBmp.Height)
            Dim clip As List(Of PointF) = Nothing
            Dim aoi As QuavoFen.IQL.Features.McRegions = source.Aoi
            If (flags And QuavoFen.IQL.Display.Overlays.mcBlendControlFlags.mcBlendControl_Aoi) <> 0 AndAlso aoi IsNot Nothing AndAlso aoi.Count > 0 Then
                Dim l, t, r, b As Single
                aoi.GetFeatureBoundingBox(0, l, t, r, b)
                srcRect = RectangleF.FromLTRB(l, t, r + 1, b + 1)
                Dim pts As Object = Nothing
                aoi.GetFeaturePoints(0, pts)
                clip = CType(pts, QuavoFen.IQL.ObjectManager.SINGLEPOINT()).Select(Function(p) New PointF(p.x - l + destRect.left, p.y - t + destRect.top)).ToList()
            End If
            Dim dest As New RectangleF(destRect.left, destRect.top, destRect.right - destRect.left + 1, destRect.bottom - destRect.top + 1)
            Using g As Graphics = Graphics.FromImage(Image.Bitmaps(Image.ActiveFrameIndex))
                If clip IsNot Nothing AndAlso clip.Count > 2 Then
                    Using path As New Drawing2D.GraphicsPath()
                        path.AddPolygon(clip.ToArray())
                        g.SetClip(path)
                    End Using
                End If
                Using attrs As New Imaging.ImageAttributes()
                    Dim cm As New Imaging.ColorMatrix() With {.Matrix33 = CSng(Math.Max(0, Math.Min(100, opacity)) / 100)}
                    attrs.SetColorMatrix(cm)
                    g.DrawImage(srcBmp, Rectangle.Round(dest), srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, GraphicsUnit.Pixel, attrs)
                End Using
            End Using
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>Geometry operations that write into the target image.</summary>
        Public Sub New(ByVal target As QuavoFen.IQL.Engine.McImage)
            Image = target
        End Sub

        ''' <summary>A copy of the image resized to width x height (every frame).</summary>
        Public Function Resize(ByVal width As Integer, ByVal height As Integer, ByVal smoothing As Object, ByVal flags As QuavoFen.IQL.Engine.mcImageCreateFlags, ByVal source As QuavoFen.IQL.Engine.McImage) As QuavoFen.IQL.Engine.McImage
            Dim frames As New List(Of Bitmap)
            For Each b As Bitmap In source.Bitmaps
                frames.Add(New Bitmap(b, Math.Max(1, width), Math.Max(1, height)))
            Next
            Return New QuavoFen.IQL.Engine.McImage(source.Name, frames.ToArray())
        End Function

        ''' <summary>Pastes the source's active frame into the target's active frame (at its top left; -1 keeps the defaults).</summary>
        Public Sub Paste(ByVal source As QuavoFen.IQL.Engine.McImage, ByVal x As Integer, ByVal y As Integer, ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
            If Image Is Nothing OrElse source Is Nothing OrElse source.FrameCount = 0 OrElse Image.FrameCount = 0 Then Return
            Dim dst As Bitmap = Image.Bitmaps(Math.Min(Image.ActiveFrameIndex, Image.FrameCount - 1))
            Using g As Graphics = Graphics.FromImage(dst)
                g.DrawImageUnscaled(source.Bitmaps(Math.Min(source.ActiveFrameIndex, source.FrameCount - 1)), Math.Max(0, x), Math.Max(0, y))
            End Using
        End Sub
    End Class
End Namespace
