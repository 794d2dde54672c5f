' Stand-in for the engine's rectangle of singles (inclusive bounds).
Namespace QuavoFen.IQL.Engine
    Public Structure SINGLERECT
        Public left As Single
        Public top As Single
        Public right As Single
        Public bottom As Single
    End Structure
End Namespace
