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
    End Class
End Namespace
