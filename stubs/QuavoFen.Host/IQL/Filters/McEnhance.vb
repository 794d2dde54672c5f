' Stand-in for the engine's enhancement filters: Gaussian smoothing.
Namespace QuavoFen.IQL.Filters
    Public Class McEnhance
        Private ReadOnly _image As QuavoFen.IQL.Engine.McImage

        Public Sub New(ByVal image As QuavoFen.IQL.Engine.McImage)
            _image = image
        End Sub

        ''' <summary>A new image smoothed by a Gaussian of the kernel size (sigma a third of it).</summary>
        Public Function Gaussian(Optional ByVal strength As Object = Nothing, Optional ByVal size As Integer = 3) As QuavoFen.IQL.Engine.McImage
            Dim w As Integer = _image.Width, h As Integer = _image.Height
            Dim r As Integer = Math.Max(1, size \ 2)
            Dim sigma As Double = Math.Max(0.5, size / 3.0)
            Dim k(2 * r) As Double
            For i As Integer = -r To r
                k(i + r) = Math.Exp(-i * i / (2 * sigma * sigma))
            Next
            Dim ks As Double = k.Sum()
            Dim g As Double() = _image.Gray()
            Dim tmp(g.Length - 1) As Double, res(g.Length - 1) As Double
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim s As Double = 0
                    For i As Integer = -r To r
                        s += k(i + r) * g(y * w + Math.Max(0, Math.Min(w - 1, x + i)))
                    Next
                    tmp(y * w + x) = s / ks
                Next
            Next
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim s As Double = 0
                    For i As Integer = -r To r
                        s += k(i + r) * tmp(Math.Max(0, Math.Min(h - 1, y + i)) * w + x)
                    Next
                    res(y * w + x) = s / ks
                Next
            Next
            Dim im As QuavoFen.IQL.Engine.McImage = _image.Duplicate()
            im.SetGray(res)
            Return im
        End Function
    End Class
End Namespace
