' Stand-in for the engine's edge filters: the gradient magnitude (Sobel) and edges above a share of
' the strongest gradient (Canny's threshold, without its hysteresis).
Namespace QuavoFen.IQL.Filters
    Public Class McEdges
        Private ReadOnly _image As QuavoFen.IQL.Engine.McImage

        Public Sub New(ByVal image As QuavoFen.IQL.Engine.McImage)
            _image = image
        End Sub

        Private Function Gradient() As Double()
            Dim w As Integer = _image.Width, h As Integer = _image.Height
            Dim g As Double() = _image.Gray()
            Dim res(g.Length - 1) As Double
            For y As Integer = 1 To h - 2
                For x As Integer = 1 To w - 2
                    Dim i As Integer = y * w + x
                    Dim gx As Double = g(i - w + 1) + 2 * g(i + 1) + g(i + w + 1) - g(i - w - 1) - 2 * g(i - 1) - g(i + w - 1)
                    Dim gy As Double = g(i + w - 1) + 2 * g(i + w) + g(i + w + 1) - g(i - w - 1) - 2 * g(i - w) - g(i - w + 1)
                    res(i) = Math.Sqrt(gx * gx + gy * gy) / 4
                Next
            Next
            Return res
        End Function

        ''' <summary>Replaces the image by its gradient magnitude.</summary>
        Public Sub Sobel()
            _image.SetGray(Gradient())
        End Sub

        ''' <summary>A new image: 255 where the gradient exceeds a third of the strongest (the other arguments are taken as given).</summary>
        Public Function Canny(Optional ByVal low As Object = Nothing, Optional ByVal high As Object = Nothing, Optional ByVal size As Object = Nothing, Optional ByVal inPlace As Boolean = False) As QuavoFen.IQL.Engine.McImage
            Dim gr As Double() = Gradient()
            Dim max As Double = gr.DefaultIfEmpty(0).Max()
            Dim res As QuavoFen.IQL.Engine.McImage = If(inPlace, _image, _image.Duplicate())
            res.SetGray(gr.Select(Function(v) If(max > 0 AndAlso v >= max / 3, 255.0, 0.0)).ToArray())
            Return res
        End Function
    End Class
End Namespace
