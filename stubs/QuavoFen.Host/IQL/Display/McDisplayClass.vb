' Stand-in for the display's off-screen display: renders a frame of an image to a picture.
Imports System.Drawing
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Display
    Public Class McDisplayClass
        Private ReadOnly _fill As New Dictionary(Of mcWhichFillColors, Integer)

        Public Property ImageToDisplay As QuavoFen.IQL.Engine.McImage
        Public Property FrameToDisplay As Integer
        Public Property DisplayedWidth As Integer
        Public Property DisplayedHeight As Integer
        Public Property AutoZoomMode As mcAutoZoomMode

        Public Property FillColors(ByVal which As mcWhichFillColors) As Integer
            Get
                Return If(_fill.ContainsKey(which), _fill(which), 0)
            End Get
            Set(ByVal value As Integer)
                _fill(which) = value
            End Set
        End Property

        ''' <summary>The frame scaled to the displayed size, as a picture.</summary>
        Public Function CreatePicture(ByVal withOverlays As Boolean) As stdole.Picture
            Dim b As New Bitmap(Math.Max(1, DisplayedWidth), Math.Max(1, DisplayedHeight))
            Using g As Graphics = Graphics.FromImage(b), src As Bitmap = ImageToDisplay.ToBitmap(FrameToDisplay)
                g.Clear(ColorTranslator.FromOle(FillColors(mcWhichFillColors.mcDisplayFillColorsAround)))
                g.DrawImage(src, 0, 0, b.Width, b.Height)
            End Using
            Return New stdole.Picture With {.Image = b}
        End Function
    End Class
End Namespace
