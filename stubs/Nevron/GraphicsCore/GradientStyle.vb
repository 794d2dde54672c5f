' Stand-in for Nevron's gradient directions.
Namespace Nevron.GraphicsCore
    Public Enum GradientStyle
        Horizontal = 0
        Vertical = 1
    End Enum
End Namespace
