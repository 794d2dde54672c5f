' Stand-in for the engine's frame: one plane of an image, its pixels (ARGB) and stage position.
Imports System.Drawing

Namespace QuavoFen.IQL.Engine
    Public Class McFrame
        Implements IMcFrame
        Friend Pixels As Integer()

        Friend Sub New(ByVal parent As McImage, ByVal pixels As Integer())
            ParentImage = parent
            Me.Pixels = pixels
        End Sub

        Public ReadOnly Property ParentImage As McImage Implements IMcFrame.ParentImage

        Public ReadOnly Property FrameIndex As Integer Implements IMcFrame.FrameIndex
            Get
                Return ParentImage.FrameList.IndexOf(Me)
            End Get
        End Property

        Public Property [Date] As Date = Now
        Public Property IsXYPositionValid As Boolean
        Public Property IsZPositionValid As Boolean
        Public Property XPosition As Double
        Public Property YPosition As Double
        Public Property ZPosition As Double

        Public Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
            Return Color.FromArgb(Pixels(y * ParentImage.Width + x))
        End Function

        ''' <summary>Draws a one-pixel rectangle outline (clipped to the frame).</summary>
        Public Sub DrawRectangle(ByVal r As Rectangle, ByVal c As Color)
            Dim w As Integer = ParentImage.Width, h As Integer = ParentImage.Height
            For x As Integer = r.Left To r.Right - 1
                For Each y As Integer In {r.Top, r.Bottom - 1}
                    If x >= 0 AndAlso x < w AndAlso y >= 0 AndAlso y < h Then Pixels(y * w + x) = c.ToArgb()
                Next
            Next
            For y As Integer = r.Top To r.Bottom - 1
                For Each x As Integer In {r.Left, r.Right - 1}
                    If x >= 0 AndAlso x < w AndAlso y >= 0 AndAlso y < h Then Pixels(y * w + x) = c.ToArgb()
                Next
            Next
        End Sub

        ''' <summary>The grey value (mean of R, G and B) of a pixel.</summary>
        Public Function Gray(ByVal x As Integer, ByVal y As Integer) As Single
            Dim c As Integer = Pixels(y * ParentImage.Width + x)
            Return CSng((((c >> 16) And 255) + ((c >> 8) And 255) + (c And 255)) / 3.0)
        End Function

        ''' <summary>Multiplies every channel of every pixel by a factor (clipped to 0..255).</summary>
        Public Sub Scale(ByVal factor As Func(Of Integer, Double))
            For i As Integer = 0 To Pixels.Length - 1
                Dim c As Integer = Pixels(i), f As Double = factor(i)
                Dim r As Integer = Clip(((c >> 16) And 255) * f), g As Integer = Clip(((c >> 8) And 255) * f), b As Integer = Clip((c And 255) * f)
                Pixels(i) = (c And &HFF000000) Or (r << 16) Or (g << 8) Or b
            Next
        End Sub

        Private Shared Function Clip(ByVal v As Double) As Integer
            Return CInt(Math.Max(0, Math.Min(255, v)))
        End Function

        ''' <summary>Access to a rectangle of the frame (the whole frame by default).</summary>
        Public Function CreateRegionAccess(Optional ByVal roi As Object = Nothing, Optional ByVal channel As Integer = -1, Optional ByVal left As Integer = 0, Optional ByVal top As Integer = 0, Optional ByVal right As Integer = -1, Optional ByVal bottom As Integer = -1, Optional ByVal mode As mcRegionAccessMode = mcRegionAccessMode.mcRegionAccessMode_R) As McRegionAccess
            If right < 0 Then right = ParentImage.Width - 1
            If bottom < 0 Then bottom = ParentImage.Height - 1
            Return New McRegionAccess(Me, Rectangle.FromLTRB(left, top, right + 1, bottom + 1))
        End Function
    End Class
End Namespace
