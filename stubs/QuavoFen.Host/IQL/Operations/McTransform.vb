' Stand-in for the engine's 3D transform: re-slices a stack (x, y, frames as z) along other axes.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operations
    Public Class McTransform
        ''' <summary>
        ''' The stack with its axes swapped: the result's x, y and frame axes are the source's
        ''' axes named (X: columns, Y: rows, Z: frames).
        ''' </summary>
        Public Function Flip3D(ByVal newX As mcFlip3DAxes, ByVal newY As mcFlip3DAxes, ByVal newZ As mcFlip3DAxes, ByVal source As McImage, Optional ByVal flags As mcImageCreateFlags = 0) As McImage
            Dim size As Integer() = {source.Width, source.Height, source.FrameCount}
            Dim w As Integer = size(CInt(newX)), h As Integer = size(CInt(newY)), n As Integer = size(CInt(newZ))
            Dim frames(Math.Max(1, n) - 1) As Bitmap
            For z As Integer = 0 To n - 1
                frames(z) = New Bitmap(Math.Max(1, w), Math.Max(1, h))
                For y As Integer = 0 To h - 1
                    For x As Integer = 0 To w - 1
                        Dim p(2) As Integer
                        p(CInt(newX)) = x : p(CInt(newY)) = y : p(CInt(newZ)) = z
                        frames(z).SetPixel(x, y, source.Bitmaps(p(2)).GetPixel(p(0), p(1)))
                    Next
                Next
            Next
            Return New McImage(source.Name, frames)
        End Function
        ''' <summary>An image of the frames given (a stack of frames of source images), every step-th of them.</summary>
        Public Function SubSample(ByVal [step] As Integer, ByVal frames As Object, Optional ByVal Flags As mcImageCreateFlags = 0) As McImage
            Dim bmps As New List(Of Bitmap)
            Dim i As Integer = 0
            For Each f As Object In CType(frames, IEnumerable)
                Dim fr As McFrame = TryCast(f, McFrame)
                If fr Is Nothing AndAlso TypeOf f Is QuavoFen.IQL.Sets.McImageSetSource Then fr = CType(f, QuavoFen.IQL.Sets.McImageSetSource).Frame
                If fr IsNot Nothing AndAlso i Mod Math.Max(1, [step]) = 0 Then bmps.Add(New Bitmap(fr.ParentImage.Bitmaps(fr.FrameIndex)))
                i += 1
            Next
            If bmps.Count = 0 Then Return Nothing
            Return New McImage("SubSample", bmps.ToArray())
        End Function
    End Class
End Namespace
