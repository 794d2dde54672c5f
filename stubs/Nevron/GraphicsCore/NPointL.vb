' Stand-in for Nevron.GraphicsCore.NPointL: a point in whole pixels.
Namespace Nevron.GraphicsCore
    Public Class NPointL
        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Integer
        Public Property Y As Integer
    End Class
End Namespace
