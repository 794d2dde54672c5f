' Stand-in for the host's integer 3D point.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure LONGPOINT3D
        Public x As Integer
        Public y As Integer
        Public z As Integer
    End Structure
End Namespace
