' Stand-in for the engine's filters: convolution of an image with a kernel.
Namespace QuavoFen.IQL.Filters
    Public Class McFilter
        ''' <summary>Convolves the destination (or the source into it) with the kernel; the sums are kept, clamped to 0-255.</summary>
        Public Sub Convolve(Optional ByVal source As QuavoFen.IQL.Engine.McImage = Nothing, Optional ByVal kernel As McKernel = Nothing, Optional ByVal dest As QuavoFen.IQL.Engine.McImage = Nothing)
            Dim src As QuavoFen.IQL.Engine.McImage = If(source, dest)
            Dim w As Integer = src.Width, h As Integer = src.Height
            Dim g As Double() = src.Gray()
            Dim c As Double() = CType(kernel.Coefficients, Double())
            Dim res(g.Length - 1) As Double
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim sum As Double = 0
                    For ky As Integer = 0 To kernel.SizeY - 1
                        For kx As Integer = 0 To kernel.SizeX - 1
                            Dim sx As Integer = x + kx - kernel.OffsetX, sy As Integer = y + ky - kernel.OffsetY
                            If sx < 0 OrElse sy < 0 OrElse sx >= w OrElse sy >= h Then Continue For
                            Dim k As Integer = ky * kernel.SizeX + kx
                            If k < c.Length Then sum += c(k) * g(sy * w + sx)
                        Next
                    Next
                    res(y * w + x) = sum
                Next
            Next
            dest.SetGray(res)
        End Sub
    End Class
End Namespace
