' Stand-in for the engine's point of two integers.
Namespace QuavoFen.IQL.Engine
    Public Structure LONGPOINT
        Public x As Integer
        Public y As Integer
    End Structure
End Namespace
