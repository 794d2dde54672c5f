' Stand-in for the host's Paste New command: the frame clipboard's frames as a new image, or one new
' image a frame (parameter "FrameByFrame='True' ...").
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class PasteNewFrames
        Inherits FramesCommand

        Public Overrides Sub Execute(ByVal parameters As Object)
            If Clipboard.Count = 0 Then Return
            If CStr(If(parameters, "")).Contains("FrameByFrame='True'") Then
                For Each b As Bitmap In Clipboard
                    Output = New McImage("Pasted", New Bitmap(b))
                    Show(Output)
                Next
            Else
                Output = New McImage("Pasted", Clipboard.Select(Function(b) New Bitmap(b)).ToArray())
                Show(Output)
            End If
        End Sub
    End Class
End Namespace
