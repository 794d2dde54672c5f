' Stand-in for the host's Copy Frames command: copies of the chosen frames on the frame clipboard.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class CopyFrames
        Inherits FramesCommand

        ''' <summary>parameters: the frames.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim frames As List(Of McFrame) = FramesOf(InputImage(), parameters)
            If frames.Count = 0 Then Return
            Clipboard.Clear()
            Clipboard.AddRange(frames.Select(Function(f) New Bitmap(f.ParentImage.Bitmaps(f.FrameIndex))))
        End Sub
    End Class
End Namespace
