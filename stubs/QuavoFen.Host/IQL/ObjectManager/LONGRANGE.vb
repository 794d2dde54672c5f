' Stand-in for the host's range of positions: first and last.
Namespace QuavoFen.IQL.ObjectManager
    Public Structure LONGRANGE
        Public start As Integer
        Public [end] As Integer
    End Structure
End Namespace
