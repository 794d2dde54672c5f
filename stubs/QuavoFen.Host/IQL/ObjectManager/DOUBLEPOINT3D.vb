' Stand-in for the host's real 3D point.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure DOUBLEPOINT3D
        Public x As Double
        Public y As Double
        Public z As Double
    End Structure
End Namespace
