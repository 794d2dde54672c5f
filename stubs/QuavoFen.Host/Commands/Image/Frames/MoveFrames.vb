' Stand-in for the host's Move Frames command: moves frames of the document's image before (or after) the
' reference frame (to the end when there is none).
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class MoveFrames
        Inherits FramesCommand

        ''' <summary>parameters: {frames, reference frame}, or {3 (before) or 4 (after), reference frame, frames}.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim img As McImage = InputImage()
            Dim p As Object() = CType(parameters, Object())
            Dim after As Boolean = p.Length = 3 AndAlso IsNumeric(p(0)) AndAlso CInt(p(0)) = 4
            If p.Length = 3 AndAlso IsNumeric(p(0)) Then p = {p(2), p(1)}
            Dim refFrame As McFrame = TryCast(p(1), McFrame)
            If img Is Nothing AndAlso refFrame IsNot Nothing Then img = refFrame.ParentImage
            If img Is Nothing Then Return
            Dim moving As List(Of Bitmap) = FramesOf(img, p(0)).Where(Function(f) f.ParentImage Is img).Select(Function(f) img.Bitmaps(f.FrameIndex)).ToList()
            If moving.Count = 0 Then Return
            Dim target As Bitmap = If(refFrame Is Nothing, Nothing, img.Bitmaps(refFrame.FrameIndex))
            ' A frame's properties go with its pixels.
            Dim before As List(Of Bitmap) = img.Bitmaps.ToList(), props As List(Of McProperties) = img.Frames().Select(Function(f) f.Properties).ToList()
            For Each b As Bitmap In moving
                img.Bitmaps.Remove(b)
            Next
            Dim at As Integer = If(target Is Nothing OrElse moving.Contains(target), img.Bitmaps.Count, img.Bitmaps.IndexOf(target) + If(after, 1, 0))
            img.Bitmaps.InsertRange(at, moving)
            For i As Integer = 0 To img.FrameCount - 1
                img.Frame(i).Properties = props(before.IndexOf(img.Bitmaps(i)))
            Next
            img.Modified = True
            img.OnPropertyChanged(CInt(mcImageProperties.cModifyFrame))
        End Sub
    End Class
End Namespace
