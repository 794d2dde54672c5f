' Stand-in for the engine's background (shading) correction: divides frames by a background image.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Operations
    Public Class McBackground
        Private ReadOnly _black As New Dictionary(Of Integer, Double)

        Public Property BlackLevel(ByVal channel As Integer) As Double
            Get
                Return If(_black.ContainsKey(channel), _black(channel), 0)
            End Get
            Set(ByVal value As Double)
                _black(channel) = value
            End Set
        End Property

        ''' <summary>Each pixel becomes (pixel - black) / (background - black) times the background's mean, so the field is flat.</summary>
        Public Sub Div(ByVal background As McImage, ByVal frames As IEnumerable)
            Dim b As McFrame = background.Frame(0), w As Integer = background.Width, h As Integer = background.Height
            Dim black As Double = BlackLevel(0)
            Dim bg As Single() = b.GrayValues()
            Dim mean As Double = 0
            For i As Integer = 0 To w * h - 1
                mean += bg(i)
            Next
            mean /= w * h
            For Each f As McFrame In frames
                f.Scale(Function(i) (mean - black) / Math.Max(1, bg(i) - black))
            Next
        End Sub
    End Class
End Namespace
