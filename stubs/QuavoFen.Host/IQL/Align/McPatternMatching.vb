' Stand-in for the engine's pattern matching: finds where a pattern region lies in a target
' region by correlation.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.ObjectManager

Namespace QuavoFen.IQL.Align
    Public Class McPatternMatching
        Public ReadOnly Property CorrelationMethodFFT As New McCorrelationFFT()
        Public Property DoApodization As Boolean

        ''' <summary>
        ''' The best place of the pattern in the target: an array of one transform whose dx, dy is
        ''' the pattern's centre in target frame coordinates; Nothing when nothing matches.
        ''' </summary>
        Public Function FindPattern(ByVal pattern As McRegionAccess, ByVal method As mcMAtchTemplateMethod, ByVal flags As Integer, ByVal target As McRegionAccess, ByRef state As Object) As Object
            Dim pw As Integer = pattern.Bounds.Width, ph As Integer = pattern.Bounds.Height
            Dim tw As Integer = target.Bounds.Width, th As Integer = target.Bounds.Height
            If pw < 2 OrElse ph < 2 Then Return Nothing
            ' The pattern may lie partly outside the target; at least a third of it must cover it.
            ' Every other place first, then the neighbours of the best of them.
            Dim best As Double = -2, bx, by As Integer
            For y As Integer = -ph \ 2 To th - ph \ 2 Step 2
                For x As Integer = -pw \ 2 To tw - pw \ 2 Step 2
                    Dim c As Double = Ncc(AddressOf target.Gray, tw, th, AddressOf pattern.Gray, pw, ph, x, y, pw * ph \ 3)
                    If c > best Then best = c : bx = x : by = y
                Next
            Next
            Dim cx As Integer = bx, cy As Integer = by
            For y As Integer = cy - 1 To cy + 1
                For x As Integer = cx - 1 To cx + 1
                    Dim c As Double = Ncc(AddressOf target.Gray, tw, th, AddressOf pattern.Gray, pw, ph, x, y, pw * ph \ 3)
                    If c > best Then best = c : bx = x : by = y
                Next
            Next
            If best <= 0 Then Return Nothing
            Return New AFFINE_TRANSFORM() {New AFFINE_TRANSFORM With {.dx = target.Bounds.Left + bx + pw / 2, .dy = target.Bounds.Top + by + ph / 2, .scale = 1}}
        End Function
    End Class

    ''' <summary>Which transforms the correlation looks for.</summary>
    Public Class McCorrelationFFT
        Public Property DoRotation As Boolean
        Public Property DoScaling As Boolean
        Public Property DoTranslation As Boolean = True
        Public Property CorrelationMethod As mcCorrelationFFTMethod
    End Class
End Namespace
