' Stand-in for the host's DOUBLEPOINT value type: a point (x, y) of doubles.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure DOUBLEPOINT
        Public x As Double
        Public y As Double
    End Structure
End Namespace
