' Stand-in for the engine's morphology of an image: thinning and watershed separation of the
' objects above a threshold (percent of the image's display range).
Namespace QuavoFen.IQL.Filters
    Public Class McMorpho
        Private ReadOnly _image As QuavoFen.IQL.Engine.McImage

        Public Sub New(ByVal image As QuavoFen.IQL.Engine.McImage)
            _image = image
        End Sub

        ''' <summary>The threshold of the objects, in percent of the range RangeMin-RangeMax.</summary>
        Public Property Threshold As Double = 50

        Private Function Objects() As Boolean()
            Return PixelOps.Mask(_image, _image.RangeMin + (_image.RangeMax - _image.RangeMin) * Threshold / 100)
        End Function

        ''' <summary>Thins the objects to lines, in place (lines 255 on 0).</summary>
        Public Sub Thin()
            _image.SetGray(PixelOps.ToGray(PixelOps.Thin(Objects(), _image.Width, _image.Height)))
        End Sub

        ''' <summary>A new image of the objects with touching ones cut apart (steps: the seed depth; -1: half the deepest).</summary>
        Public Function Watershed(Optional ByVal neighborhood As Object = Nothing, Optional ByVal steps As Object = -1, Optional ByVal flags As Object = Nothing) As QuavoFen.IQL.Engine.McImage
            Dim res As QuavoFen.IQL.Engine.McImage = _image.Duplicate()
            res.SetGray(PixelOps.ToGray(PixelOps.Separate(PixelOps.Mask(_image), _image.Width, _image.Height, CDbl(steps))))
            Return res
        End Function

        ''' <summary>Thins the objects with a neighbourhood mode (the mode is taken; one thinning here).</summary>
        Public Sub Thin(ByVal mode As Object, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing)
            Thin()
        End Sub

        ''' <summary>Marks the end points of the thinned lines with a value (pixels of one neighbour).</summary>
        Public Sub BranchEnd(ByVal value As Integer)
            Dim w As Integer = _image.Width, h As Integer = _image.Height
            Dim g As Double() = _image.Gray()
            Dim res As Double() = CType(g.Clone(), Double())
            For y As Integer = 1 To h - 2
                For x As Integer = 1 To w - 2
                    Dim i As Integer = y * w + x
                    If g(i) <= 0 Then Continue For
                    Dim n As Integer = 0
                    For dy As Integer = -1 To 1
                        For dx As Integer = -1 To 1
                            If (dx <> 0 OrElse dy <> 0) AndAlso g(i + dy * w + dx) > 0 Then n += 1
                        Next
                    Next
                    If n = 1 Then res(i) = value
                Next
            Next
            _image.SetGray(res)
        End Sub
    End Class
End Namespace
