' Stand-in for the engine's affine transform (only the translation is used).
Namespace QuavoFen.IQL.Engine
    Public Structure AFFINE_TRANSFORM
        Public dx As Double
        Public dy As Double
        Public angle As Double
        Public scale As Double
    End Structure
End Namespace
