' Stand-in for the host's Clear Clipboard command: empties the frame clipboard.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class ClearFrameClipboard
        Inherits FramesCommand

        Public Overrides Sub Execute(ByVal parameters As Object)
            Clipboard.Clear()
        End Sub
    End Class
End Namespace
