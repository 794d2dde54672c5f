' Stand-in for the engine's region access: a rectangle of one frame's pixels.
Imports System.Drawing

Namespace QuavoFen.IQL.Engine
    Public Class McRegionAccess
        Public ReadOnly Property Frame As McFrame
        Public ReadOnly Property Bounds As Rectangle
        Private ReadOnly _gray As Single()
        Private ReadOnly _width As Integer

        Friend Sub New(ByVal frame As McFrame, ByVal bounds As Rectangle)
            Me.Frame = frame
            Me.Bounds = bounds
            _gray = frame.GrayValues()
            _width = frame.ParentImage.Width
        End Sub

        ''' <summary>The grey value at a point of the region.</summary>
        Public Function Gray(ByVal x As Integer, ByVal y As Integer) As Single
            Return _gray((_Bounds.Top + y) * _width + _Bounds.Left + x)
        End Function

        ''' <summary>A new one-frame image holding a copy of the region.</summary>
        Public Function CreateImage() As McImage
            Dim src As Integer() = Frame.Pixels
            Dim px(Bounds.Width * Bounds.Height - 1) As Integer
            For y As Integer = 0 To Bounds.Height - 1
                Array.Copy(src, (Bounds.Top + y) * Frame.ParentImage.Width + Bounds.Left, px, y * Bounds.Width, Bounds.Width)
            Next
            Return New McImage(Frame.ParentImage.Name & " region", Bounds.Width, Bounds.Height, New List(Of Integer()) From {px})
        End Function

        ''' <summary>The image whose pixels are accessed.</summary>
        Public ReadOnly Property AccessedImage As McImage
            Get
                Return Frame.ParentImage
            End Get
        End Property

        ''' <summary>The grey values of a row of the image (y in image pixels).</summary>
        Public Sub GetLine(ByRef data As Object, ByVal y As Integer)
            Dim w As Integer = Frame.ParentImage.Width
            Dim row(w - 1) As Double
            For x As Integer = 0 To w - 1
                row(x) = _gray(y * w + x)
            Next
            data = row
        End Sub

        ''' <summary>A new image of the region (the flags are taken as given).</summary>
        Public Function CreateImage(ByVal flags As mcImageCreateFlags) As McImage
            Return CreateImage()
        End Function

        ''' <summary>The pixel at a point of the region: its red, green and blue values (an array of three).</summary>
        Public Sub GetPixel(ByRef value As Object, ByVal x As Integer, ByVal y As Integer)
            Dim c As Color = Frame.GetPixel(Bounds.Left + x, Bounds.Top + y)
            value = New Integer() {c.R, c.G, c.B}
        End Sub
    End Class
End Namespace
