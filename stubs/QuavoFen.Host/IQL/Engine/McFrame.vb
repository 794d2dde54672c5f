' Stand-in for one frame of an engine image: its index, its image, date and stage position; its
' pixels (ARGB, read from and written to the image's bitmap of the frame).
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace QuavoFen.IQL.Engine

    Public Class McFrame
        Implements IMcFrame

        Public Sub New(ByVal parent As McImage, ByVal index As Integer)
            ParentImage = parent
            FrameIndex = index
        End Sub

        Public ReadOnly Property ParentImage As McImage Implements IMcFrame.ParentImage
        Public ReadOnly Property FrameIndex As Integer Implements IMcFrame.FrameIndex

        Public Property [Date] As DateTime Implements IMcFrame.Date
            Get
                Return ParentImage.FrameDates(FrameIndex)
            End Get
            Set(ByVal value As DateTime)
                ParentImage.FrameDates(FrameIndex) = value
            End Set
        End Property

        Public Property Properties As New McProperties()
        Public Property XPosition As Double Implements IMcFrame.XPosition
        Public Property YPosition As Double Implements IMcFrame.YPosition
        Public Property ZPosition As Double Implements IMcFrame.ZPosition
        Public Property IsXYPositionValid As Boolean Implements IMcFrame.IsXYPositionValid
        Public Property IsZPositionValid As Boolean Implements IMcFrame.IsZPositionValid

        Private ReadOnly Property Bitmap As Bitmap
            Get
                Return ParentImage.Bitmaps(FrameIndex)
            End Get
        End Property

        ''' <summary>The pixels, row by row, as ARGB values (a copy; setting writes them back).</summary>
        Public Property Pixels As Integer()
            Get
                Dim b As Bitmap = Bitmap
                Dim px(b.Width * b.Height - 1) As Integer
                Dim d As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                For y As Integer = 0 To b.Height - 1
                    Runtime.InteropServices.Marshal.Copy(d.Scan0 + y * d.Stride, px, y * b.Width, b.Width)
                Next
                b.UnlockBits(d)
                Return px
            End Get
            Set(ByVal px As Integer())
                Dim b As New Bitmap(ParentImage.Width, ParentImage.Height, PixelFormat.Format32bppArgb)
                Dim d As BitmapData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                For y As Integer = 0 To b.Height - 1
                    Runtime.InteropServices.Marshal.Copy(px, y * b.Width, d.Scan0 + y * d.Stride, b.Width)
                Next
                b.UnlockBits(d)
                ParentImage.Bitmaps(FrameIndex) = b
                ParentImage.OnDisplayChanged()
            End Set
        End Property

        ''' <summary>The grey values (mean of R, G and B), row by row.</summary>
        Public Function GrayValues() As Single()
            Dim px As Integer() = Pixels
            Dim g(px.Length - 1) As Single
            For i As Integer = 0 To px.Length - 1
                Dim c As Integer = px(i)
                g(i) = CSng((((c >> 16) And 255) + ((c >> 8) And 255) + (c And 255)) / 3.0)
            Next
            Return g
        End Function

        Public Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
            Return Bitmap.GetPixel(x, y)
        End Function

        ''' <summary>Multiplies every channel of every pixel by a factor (clipped to 0..255).</summary>
        Public Sub Scale(ByVal factor As Func(Of Integer, Double))
            Dim px As Integer() = Pixels
            For i As Integer = 0 To px.Length - 1
                Dim c As Integer = px(i), f As Double = factor(i)
                Dim r As Integer = Clip(((c >> 16) And 255) * f), g As Integer = Clip(((c >> 8) And 255) * f), b As Integer = Clip((c And 255) * f)
                px(i) = (c And &HFF000000) Or (r << 16) Or (g << 8) Or b
            Next
            Pixels = px
        End Sub

        Private Shared Function Clip(ByVal v As Double) As Integer
            Return CInt(Math.Max(0, Math.Min(255, v)))
        End Function

        ''' <summary>Draws a one-pixel rectangle outline (clipped to the frame).</summary>
        Public Sub DrawRectangle(ByVal r As Rectangle, ByVal c As Color)
            Dim px As Integer() = Pixels
            Dim w As Integer = ParentImage.Width, h As Integer = ParentImage.Height
            For x As Integer = r.Left To r.Right - 1
                For Each y As Integer In {r.Top, r.Bottom - 1}
                    If x >= 0 AndAlso x < w AndAlso y >= 0 AndAlso y < h Then px(y * w + x) = c.ToArgb()
                Next
            Next
            For y As Integer = r.Top To r.Bottom - 1
                For Each x As Integer In {r.Left, r.Right - 1}
                    If x >= 0 AndAlso x < w AndAlso y >= 0 AndAlso y < h Then px(y * w + x) = c.ToArgb()
                Next
            Next
            Pixels = px
        End Sub

        ''' <summary>Access to a rectangle of the frame (the whole frame by default).</summary>
        Public Function CreateRegionAccess(Optional ByVal roi As Object = Nothing, Optional ByVal channel As Integer = -1, Optional ByVal left As Integer = 0, Optional ByVal top As Integer = 0, Optional ByVal right As Integer = -1, Optional ByVal bottom As Integer = -1, Optional ByVal mode As mcRegionAccessMode = mcRegionAccessMode.mcRegionAccessMode_R) As McRegionAccess
            If right < 0 Then right = ParentImage.Width - 1
            If bottom < 0 Then bottom = ParentImage.Height - 1
            Return New McRegionAccess(Me, Rectangle.FromLTRB(left, top, right + 1, bottom + 1))
        End Function
    End Class

End Namespace
