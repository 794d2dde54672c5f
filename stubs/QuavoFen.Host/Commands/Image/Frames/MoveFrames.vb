' Stand-in for the host's Move Frames command: moves frames of the document's image before the
' reference frame (to the end when there is none).
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class MoveFrames
        Inherits FramesCommand

        ''' <summary>parameters: {frames, reference frame}.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim img As McImage = DocumentImage(Input.Value)
            Dim p As Object() = CType(parameters, Object())
            If img Is Nothing Then Return
            Dim refFrame As McFrame = TryCast(p(1), McFrame)
            Dim moving As List(Of Bitmap) = FramesOf(img, p(0)).Where(Function(f) f.ParentImage Is img).Select(Function(f) img.Bitmaps(f.FrameIndex)).ToList()
            If moving.Count = 0 Then Return
            Dim target As Bitmap = If(refFrame Is Nothing, Nothing, img.Bitmaps(refFrame.FrameIndex))
            For Each b As Bitmap In moving
                img.Bitmaps.Remove(b)
            Next
            Dim at As Integer = If(target Is Nothing OrElse moving.Contains(target), img.Bitmaps.Count, img.Bitmaps.IndexOf(target))
            img.Bitmaps.InsertRange(at, moving)
            img.Modified = True
            img.OnPropertyChanged(CInt(mcImageProperties.cModifyFrame))
        End Sub
    End Class
End Namespace
