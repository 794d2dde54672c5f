' Stand-in for the host's LONGPOINT3D value type: a point (x, y, z) of integers.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure LONGPOINT3D
        Public x As Integer
        Public y As Integer
        Public z As Integer
    End Structure
End Namespace
