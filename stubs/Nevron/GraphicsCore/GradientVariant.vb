' Stand-in for Nevron's gradient variants.
Namespace Nevron.GraphicsCore
    Public Enum GradientVariant
        Variant1 = 0
        Variant2 = 1
    End Enum
End Namespace
