' Stand-in for the host's LONGRECT value type: a rectangle by its edges.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure LONGRECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure
End Namespace
