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

        ''' <summary>The image the operations work on (Nothing: each call names its destination).</summary>
        Public Property Image As McImage

        ''' <summary>Applies f to the grey values of dest (else the image) and of an operand (an image or a constant), into dest.</summary>
        Private Sub Apply(ByVal operand As Object, ByVal dest As McImage, ByVal f As Func(Of Double, Double, Double))
            Dim target As McImage = If(dest, Image)
            Dim a As Double() = target.Gray()
            Dim b As Double() = Nothing
            Dim c As Double = 0
            If TypeOf operand Is McImage Then b = CType(operand, McImage).Gray() Else If operand IsNot Nothing Then c = CDbl(operand)
            For i As Integer = 0 To a.Length - 1
                a(i) = f(a(i), If(b Is Nothing, c, If(i < b.Length, b(i), 0)))
            Next
            target.SetGray(a)
        End Sub

        Private Shared Function Bits(ByVal f As Func(Of Integer, Integer, Integer)) As Func(Of Double, Double, Double)
            Return Function(x, y) f(CInt(x) And 255, CInt(y) And 255) And 255
        End Function

        Public Sub [Or](Optional ByVal vSrc1 As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc1, vDest, Bits(Function(x, y) x Or y))
        End Sub

        Public Sub [And](Optional ByVal vSrc1 As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc1, vDest, Bits(Function(x, y) x And y))
        End Sub

        Public Sub [Xor](Optional ByVal vConstant As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vConstant, vDest, Bits(Function(x, y) x Xor y))
        End Sub

        Public Sub [Not](Optional ByVal vDest As McImage = Nothing)
            Apply(Nothing, vDest, Function(x, y) 255 - x)
        End Sub

        ''' <summary>Sets the pixels to a constant (or to another image's).</summary>
        Public Sub Copy(Optional ByVal vSrc As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc, vDest, Function(x, y) y)
        End Sub

        Public Sub Add(Optional ByVal vSrc As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc, vDest, Function(x, y) x + y)
        End Sub

        ''' <summary>The absolute difference.</summary>
        Public Sub Diff(Optional ByVal vSrc As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc, vDest, Function(x, y) Math.Abs(x - y))
        End Sub

        Public Sub Min(Optional ByVal vSrc As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc, vDest, Function(x, y) Math.Min(x, y))
        End Sub

        Public Sub Max(Optional ByVal vSrc As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Apply(vSrc, vDest, Function(x, y) Math.Max(x, y))
        End Sub

        Public Sub Mult(ByVal vConstant As Double, Optional ByVal vDest As McImage = Nothing)
            Apply(vConstant, vDest, Function(x, y) x * y)
        End Sub
    End Class
End Namespace
