' Stand-in for the display of a viewer: the image shown, its magnification and the background fill.
Imports System.Drawing

Namespace QuavoFen.IQL.Display.Viewer
    Public Class McDisplay
        Private ReadOnly _fill As New Dictionary(Of mcWhichFillColors, Integer)

        Public Property FillPattern As Integer
        Public Property Image As QuavoFen.IQL.Engine.McImage
        Public Property Magnification As Double = 1

        ''' <summary>A fill colour packed as B*65536 + G*256 + R.</summary>
        Public Property FillColors(ByVal which As mcWhichFillColors) As Integer
            Get
                Dim v As Integer = 0
                _fill.TryGetValue(which, v)
                Return v
            End Get
            Set(ByVal value As Integer)
                _fill(which) = value
            End Set
        End Property

        ''' <summary>What the display shows: the background and the active frame of the image, magnified.</summary>
        Public Function Render() As Bitmap
            Dim frame As Bitmap = If(Image Is Nothing OrElse Image.FrameCount = 0, Nothing, Image.Bitmaps(Math.Min(Image.ActiveFrameIndex, Image.FrameCount - 1)))
            Dim w As Integer = If(frame Is Nothing, 1, Math.Max(1, CInt(frame.Width * Magnification)))
            Dim h As Integer = If(frame Is Nothing, 1, Math.Max(1, CInt(frame.Height * Magnification)))
            Dim b As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(b)
                Dim c As Integer = FillColors(mcWhichFillColors.mcFillColorBackGround)
                g.Clear(Color.FromArgb(c And 255, (c >> 8) And 255, (c >> 16) And 255))
                If frame IsNot Nothing Then g.DrawImage(frame, 0, 0, w, h)
            End Using
            Return b
        End Function
        Public Property DisplayWhat As mcDisplayWhat
    End Class
End Namespace
