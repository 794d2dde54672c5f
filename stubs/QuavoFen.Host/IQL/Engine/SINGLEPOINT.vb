' Stand-in for the engine's floating point.
Namespace QuavoFen.IQL.Engine
    Public Structure SINGLEPOINT
        Public x As Single
        Public y As Single
    End Structure
End Namespace
