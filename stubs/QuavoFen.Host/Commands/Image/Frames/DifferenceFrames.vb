' Stand-in for the host's Difference Frames command: a new image of the differences of each chosen
' frame and the next (the absolute difference of each pixel).
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class DifferenceFrames
        Inherits FramesCommand

        ''' <summary>parameters: {document, frames, options, ...}.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim p As Object() = CType(parameters, Object())
            Dim img As McImage = DocumentImage(p(0))
            Dim frames As List(Of McFrame) = FramesOf(img, p(1))
            If img Is Nothing OrElse frames.Count < 2 Then Return
            Dim result As New List(Of Bitmap)
            For i As Integer = 0 To frames.Count - 2
                Dim a As Bitmap = frames(i).ParentImage.Bitmaps(frames(i).FrameIndex), b As Bitmap = frames(i + 1).ParentImage.Bitmaps(frames(i + 1).FrameIndex)
                Dim d As New Bitmap(a.Width, a.Height)
                For y As Integer = 0 To Math.Min(a.Height, b.Height) - 1
                    For x As Integer = 0 To Math.Min(a.Width, b.Width) - 1
                        Dim ca As Color = a.GetPixel(x, y), cb As Color = b.GetPixel(x, y)
                        d.SetPixel(x, y, Color.FromArgb(Math.Abs(CInt(cb.R) - ca.R), Math.Abs(CInt(cb.G) - ca.G), Math.Abs(CInt(cb.B) - ca.B)))
                    Next
                Next
                result.Add(d)
            Next
            Output = New McImage(img.Name & " (difference)", result.ToArray())
            Show(Output)
        End Sub
    End Class
End Namespace
