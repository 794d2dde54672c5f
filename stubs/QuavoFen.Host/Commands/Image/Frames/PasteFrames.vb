' Stand-in for the host's Paste Frames command: the frame clipboard's frames added after the active
' frame of the document's image.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class PasteFrames
        Inherits FramesCommand

        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim img As McImage = InputImage()
            If img Is Nothing OrElse Clipboard.Count = 0 Then Return
            img.Bitmaps.InsertRange(Math.Min(img.ActiveFrameIndex + 1, img.Bitmaps.Count), Clipboard.Select(Function(b) New Bitmap(b, img.Width, img.Height)))
            img.Modified = True
            img.OnPropertyChanged(CInt(mcImageProperties.cModifyFrame))
        End Sub
    End Class
End Namespace
