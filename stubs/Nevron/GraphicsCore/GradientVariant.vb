' Stand-in for Nevron.GraphicsCore.GradientVariant: the variants of a gradient.
Namespace Nevron.GraphicsCore
    Public Enum GradientVariant
        Variant1
        Variant2
        Variant3
        Variant4
    End Enum
End Namespace
