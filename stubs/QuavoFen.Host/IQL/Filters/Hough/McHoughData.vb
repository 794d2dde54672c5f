' Stand-in for the engine's Hough line data: the vote image (x: angle, y: distance from the image
' centre, offset by the diagonal) and the line of a cell.
Namespace QuavoFen.IQL.Filters.Hough
    Public Class McHoughData
        Private ReadOnly _w As Integer, _h As Integer, _angles As Integer, _diag As Integer

        Public ReadOnly Property HoughImage As QuavoFen.IQL.Engine.McImage

        Friend Sub New(ByVal image As QuavoFen.IQL.Engine.McImage, ByVal angles As Integer)
            _w = image.Width : _h = image.Height : _angles = angles
            _diag = CInt(Math.Ceiling(Math.Sqrt(_w * _w + _h * _h) / 2))
            Dim votes(angles * (2 * _diag + 1) - 1) As Double
            Dim g As Double() = image.Gray()
            For y As Integer = 0 To _h - 1
                For x As Integer = 0 To _w - 1
                    If g(y * _w + x) <= 0 Then Continue For
                    For t As Integer = 0 To angles - 1
                        Dim th As Double = t * Math.PI / angles
                        Dim rho As Integer = CInt(Math.Round((x - _w / 2) * Math.Cos(th) + (y - _h / 2) * Math.Sin(th))) + _diag
                        votes(rho * angles + t) += 1
                    Next
                Next
            Next
            Dim max As Double = Math.Max(1, votes.Max())
            HoughImage = New QuavoFen.IQL.Engine.McImage("Hough", New System.Drawing.Bitmap(angles, 2 * _diag + 1))
            HoughImage.SetGray(votes.Select(Function(v) v * 255 / max).ToArray())
        End Sub

        ''' <summary>The line of the cell (angle x, distance y) across the image: x1, y1, x2, y2.</summary>
        Public Function GetHoughLineCoord(ByVal x As Double, ByVal y As Double) As Object
            Dim th As Double = x * Math.PI / _angles, rho As Double = y - _diag
            Dim cx As Double = _w / 2 + rho * Math.Cos(th), cy As Double = _h / 2 + rho * Math.Sin(th)
            Dim dx As Double = -Math.Sin(th) * _diag, dy As Double = Math.Cos(th) * _diag
            Return New Double() {cx - dx, cy - dy, cx + dx, cy + dy}
        End Function
    End Class
End Namespace
