' Stand-in for the engine's point of two singles.
Namespace QuavoFen.IQL.Engine
    Public Structure SINGLEPOINT
        Public x As Single
        Public y As Single
    End Structure
End Namespace
