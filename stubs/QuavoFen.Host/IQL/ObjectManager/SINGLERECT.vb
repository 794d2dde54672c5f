' Stand-in for the host's SINGLERECT value type: a rectangle by its edges.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure SINGLERECT
        Public left As Single
        Public top As Single
        Public right As Single
        Public bottom As Single
    End Structure
End Namespace
