' Stand-in for the engine's large-kernel filters of an image.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Filters.LargeScale
    Public Class McLargeFilter
        Private ReadOnly _image As McImage

        Public Sub New(ByVal image As McImage)
            _image = image
        End Sub

        ''' <summary>Smooths every frame with a box of (2 sizeX + 1) by (2 sizeY + 1) pixels, passes times.</summary>
        Public Sub LowPassLarge(ByVal sizeX As Integer, ByVal sizeY As Integer, ByVal passes As Integer)
            Dim w As Integer = _image.Width, h As Integer = _image.Height
            For Each f As McFrame In _image.Frames()
                For p As Integer = 1 To passes
                    Dim src As Single() = f.GrayValues()
                    Dim g(w * h - 1) As Double
                    For y As Integer = 0 To h - 1
                        For x As Integer = 0 To w - 1
                            Dim s As Double, n As Integer
                            s = 0 : n = 0
                            For yy As Integer = Math.Max(0, y - sizeY) To Math.Min(h - 1, y + sizeY) Step Math.Max(1, sizeY \ 4)
                                For xx As Integer = Math.Max(0, x - sizeX) To Math.Min(w - 1, x + sizeX) Step Math.Max(1, sizeX \ 4)
                                    s += src(yy * w + xx) : n += 1
                                Next
                            Next
                            g(y * w + x) = s / n
                        Next
                    Next
                    f.Scale(Function(i) g(i) / Math.Max(0.5, src(i)))
                Next
            Next
        End Sub
    End Class
End Namespace
