' Stand-in for the engine's geometry operator on an image.
Imports System.Drawing
Imports QuavoFen.IQL.Engine
Namespace QuavoFen.IQL.Operations
    Public Class McGeometry
        Private ReadOnly _target As McImage

        Public Sub New()
        End Sub

        ''' <summary>Geometry operations that write into the target image.</summary>
        Public Sub New(ByVal target As McImage)
            _target = target
        End Sub

        ''' <summary>A copy of the image resized to width x height (every frame).</summary>
        Public Function Resize(ByVal width As Integer, ByVal height As Integer, ByVal smoothing As Object, ByVal flags As mcImageCreateFlags, ByVal source As McImage) As McImage
            Dim frames As New List(Of Bitmap)
            For Each b As Bitmap In source.Bitmaps
                frames.Add(New Bitmap(b, Math.Max(1, width), Math.Max(1, height)))
            Next
            Return New McImage(source.Name, frames.ToArray())
        End Function

        ''' <summary>Pastes the source's active frame into the target's active frame (at its top left; -1 keeps the defaults).</summary>
        Public Sub Paste(ByVal source As McImage, ByVal x As Integer, ByVal y As Integer, ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
            If _target Is Nothing OrElse source Is Nothing OrElse source.FrameCount = 0 OrElse _target.FrameCount = 0 Then Return
            Dim dst As Bitmap = _target.Bitmaps(Math.Min(_target.ActiveFrameIndex, _target.FrameCount - 1))
            Using g As Graphics = Graphics.FromImage(dst)
                g.DrawImageUnscaled(source.Bitmaps(Math.Min(source.ActiveFrameIndex, source.FrameCount - 1)), Math.Max(0, x), Math.Max(0, y))
            End Using
        End Sub
    End Class
End Namespace
