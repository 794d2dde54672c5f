' Stand-in for the host's Cut Frames command: the chosen frames onto the frame clipboard and out of
' their image (an image keeps its last frame).
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class CutFrames
        Inherits FramesCommand

        ''' <summary>parameters: the frames.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim frames As List(Of McFrame) = FramesOf(InputImage(), parameters)
            If frames.Count = 0 Then Return
            Clipboard.Clear()
            Clipboard.AddRange(frames.Select(Function(f) New Bitmap(f.ParentImage.Bitmaps(f.FrameIndex))))
            RemoveFromImages(frames)
        End Sub
    End Class
End Namespace
