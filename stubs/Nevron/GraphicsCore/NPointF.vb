' Stand-in for Nevron's point of a view.
Namespace Nevron.GraphicsCore
    Public Structure NPointF
        Public X As Single
        Public Y As Single
        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure
End Namespace
