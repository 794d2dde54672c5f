' Stand-in for Nevron.GraphicsCore.NVector2DD: a point of two doubles.
Namespace Nevron.GraphicsCore
    Public Structure NVector2DD
        Public X As Double
        Public Y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure
End Namespace
