' Stand-in for Nevron.GraphicsCore.NPointF: a point in pixels.
Namespace Nevron.GraphicsCore
    Public Class NPointF
        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Single
        Public Property Y As Single
    End Class
End Namespace
