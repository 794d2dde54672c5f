' Stand-in for the engine's region access of a frame: the pixels of a rectangle of a frame
' (x, y from the rectangle's top left); grey images give one value, colour ones three.
Namespace QuavoFen.IQL.Engine
    Public Class McFrameRegionAccess
        Implements IMcRegionAccess2

        Private ReadOnly _image As McImage
        Private ReadOnly _frame As Integer
        Private ReadOnly _left As Integer, _top As Integer

        Public Sub New(ByVal image As McImage, ByVal frame As Integer, ByVal left As Integer, ByVal top As Integer)
            _image = image
            _frame = frame
            _left = left
            _top = top
        End Sub

        Public Function GetPixel(ByRef value As Object, ByVal x As Integer, ByVal y As Integer) As Integer Implements IMcRegionAccess.GetPixel
            Dim c As System.Drawing.Color = _image.Bitmaps(_frame).GetPixel(_left + x, _top + y)
            ' One channel gives its value alone (the status bar reads it so); more give an array.
            If _image.Type.NumberOfChannels = 1 Then
                value = CInt(c.R)
                Return 1
            End If
            value = New Integer() {c.R, c.G, c.B}
            Return 3
        End Function

        Public Sub UnlockPixelPointer() Implements IMcRegionAccess.UnlockPixelPointer
        End Sub
    End Class
End Namespace
