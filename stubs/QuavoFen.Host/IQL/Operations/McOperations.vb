' Stand-in for the engine's image arithmetic.
Imports System.Drawing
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
                Dim fp As Integer() = f.Pixels
                For i As Integer = 0 To w * h - 1
                    Dim c As Integer = fp(i)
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
        ''' <summary>The pixelwise maximum of the frames (an image's frames or a list of frames), as a one-frame image.</summary>
        Public Function MaxFrames(ByVal frames As Object, Optional ByVal Flags As mcImageCreateFlags = 0) As McImage
            Return Combine(frames, True)
        End Function

        ''' <summary>The pixelwise minimum of the frames, as a one-frame image.</summary>
        Public Function MinFrames(ByVal frames As Object, Optional ByVal Flags As mcImageCreateFlags = 0) As McImage
            Return Combine(frames, False)
        End Function

        Private Shared Function Combine(ByVal frames As Object, ByVal max As Boolean) As McImage
            Dim bmps As New List(Of Bitmap)
            If TypeOf frames Is McImage Then
                bmps.AddRange(CType(frames, McImage).Bitmaps)
            ElseIf TypeOf frames Is IEnumerable Then
                For Each f As Object In CType(frames, IEnumerable)
                    Dim fr As McFrame = TryCast(f, McFrame)
                    If fr IsNot Nothing Then bmps.Add(fr.ParentImage.Bitmaps(fr.FrameIndex))
                Next
            End If
            If bmps.Count = 0 Then Return Nothing
            Dim w As Integer = bmps(0).Width, h As Integer = bmps(0).Height
            Dim result As New Bitmap(w, h)
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim r As Integer = If(max, 0, 255), g As Integer = r, b As Integer = r
                    For Each bm As Bitmap In bmps
                        If x >= bm.Width OrElse y >= bm.Height Then Continue For
                        Dim c As Color = bm.GetPixel(x, y)
                        If max Then
                            r = Math.Max(r, c.R) : g = Math.Max(g, c.G) : b = Math.Max(b, c.B)
                        Else
                            r = Math.Min(r, c.R) : g = Math.Min(g, c.G) : b = Math.Min(b, c.B)
                        End If
                    Next
                    result.SetPixel(x, y, Color.FromArgb(r, g, b))
                Next
            Next
            Return New McImage(If(max, "Maximum", "Minimum"), result)
        End Function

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

        ''' <summary>Sets the pixels to a constant (one per channel: red, green, blue; or to another image's).</summary>
        Public Sub Copy(Optional ByVal vSrc As Object = Nothing, Optional ByVal vDest As McImage = Nothing)
            Dim v As Double() = TryCast(vSrc, Double())
            If v IsNot Nothing AndAlso v.Length >= 3 Then
                Dim target As McImage = If(vDest, Image)
                Dim c As Integer = Drawing.Color.FromArgb(CInt(Math.Max(0, Math.Min(255, v(0)))), CInt(Math.Max(0, Math.Min(255, v(1)))), CInt(Math.Max(0, Math.Min(255, v(2))))).ToArgb()
                target.Frame(target.ActiveFrameIndex).Pixels = Enumerable.Repeat(c, target.Width * target.Height).ToArray()
                Return
            End If
            Apply(If(v IsNot Nothing AndAlso v.Length > 0, v(0), vSrc), vDest, Function(x, y) y)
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
