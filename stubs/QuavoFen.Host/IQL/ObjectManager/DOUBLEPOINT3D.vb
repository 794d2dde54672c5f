' Stand-in for the host's DOUBLEPOINT3D value type: a point (x, y, z) of doubles.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure DOUBLEPOINT3D
        Public x As Double
        Public y As Double
        Public z As Double
    End Structure
End Namespace
