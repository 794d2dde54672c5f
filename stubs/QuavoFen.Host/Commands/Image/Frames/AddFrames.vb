' Stand-in for the host's Add Frames command: copies of frames (or one blank frame) added to the
' document's image, before the reference frame when one is given, else at its end.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Commands.Image.Frames
    Public Class AddFrames
        Inherits FramesCommand

        ''' <summary>parameters: the frames, {frames, reference frame}, or anything else for one blank frame.</summary>
        Public Overrides Sub Execute(ByVal parameters As Object)
            Dim img As McImage = DocumentImage(Input.Value)
            If img Is Nothing Then Return
            Dim list As Object = parameters, refFrame As McFrame = Nothing
            If TypeOf parameters Is Object() AndAlso CType(parameters, Object()).Length = 2 Then
                list = CType(parameters, Object())(0)
                refFrame = TryCast(CType(parameters, Object())(1), McFrame)
            End If
            Dim frames As List(Of McFrame) = If(TypeOf list Is ICollection, FramesOf(img, list), New List(Of McFrame))
            Dim bitmaps As New List(Of Bitmap)
            For Each f As McFrame In frames
                bitmaps.Add(New Bitmap(f.ParentImage.Bitmaps(f.FrameIndex), img.Width, img.Height))
            Next
            If bitmaps.Count = 0 Then bitmaps.Add(New Bitmap(Math.Max(1, img.Width), Math.Max(1, img.Height)))
            Dim at As Integer = If(refFrame IsNot Nothing AndAlso refFrame.ParentImage Is img, refFrame.FrameIndex, img.FrameCount)
            img.Bitmaps.InsertRange(at, bitmaps)
            img.Modified = True
            img.OnPropertyChanged(CInt(mcImageProperties.cModifyFrame))
        End Sub
    End Class
End Namespace
