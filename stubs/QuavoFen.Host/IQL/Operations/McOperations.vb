' Stand-in for the engine's image arithmetic.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operations
    Public Class McOperations
        Implements IMcOperations2

        ''' <summary>A new image: the pixel-wise average of frames of one size.</summary>
        Public Function AvgFrames(ByVal frames As McFrame(), Optional ByVal flags As McImageCreateFlags = 0) As McImage Implements IMcOperations2.AvgFrames
            Dim f0 As McFrame = frames(0)
            Dim w As Integer = f0.ParentImage.Width, h As Integer = f0.ParentImage.Height
            Dim acc(w * h * 3 - 1) As Double
            For Each f As McFrame In frames
                For i As Integer = 0 To w * h - 1
                    Dim c As Integer = f.Pixels(i)
                    acc(i * 3) += (c >> 16) And 255 : acc(i * 3 + 1) += (c >> 8) And 255 : acc(i * 3 + 2) += c And 255
                Next
            Next
            Dim px(w * h - 1) As Integer
            For i As Integer = 0 To w * h - 1
                px(i) = &HFF000000 Or (CInt(acc(i * 3) / frames.Length) << 16) Or (CInt(acc(i * 3 + 1) / frames.Length) << 8) Or CInt(acc(i * 3 + 2) / frames.Length)
            Next
            Return New McImage("Average", w, h, New List(Of Integer()) From {px})
        End Function

        ''' <summary>Multiplies the pixels of a frame (or of each frame of a list) by a factor.</summary>
        Public Sub Mult(ByVal factor As Double, ByVal frame As Object) Implements IMcOperations2.Mult
            For Each f As McFrame In If(TypeOf frame Is McFrame, {CType(frame, McFrame)}, CType(frame, IEnumerable).Cast(Of McFrame)())
                f.Scale(Function(i) factor)
            Next
        End Sub
    End Class
End Namespace
