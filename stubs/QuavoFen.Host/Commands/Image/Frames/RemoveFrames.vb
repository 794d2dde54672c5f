' Stand-in for the host's Remove Frames command: the chosen frames out of their image (an image keeps
' its last frame).
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class RemoveFrames
        Inherits FramesCommand

        ''' <summary>parameters: the frames.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            RemoveFromImages(FramesOf(InputImage(), parameters))
        End Sub
    End Class
End Namespace
