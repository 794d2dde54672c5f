' Stand-in for Nevron.GraphicsCore.GradientStyle: the directions of a gradient.
Namespace Nevron.GraphicsCore
    Public Enum GradientStyle
        Horizontal
        Vertical
        DiagonalUp
        DiagonalDown
    End Enum
End Namespace
